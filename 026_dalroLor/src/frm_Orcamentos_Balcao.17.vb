' Loads the counter quote form. The Load handler first sets tab order, grid columns, permissions
' and the menu, then reads the server date. It then reads the order, quote, billing, system, user
' and branch configuration DataSets into form-level fields, and enables or disables buttons to
' match. Next it binds the header, totals and items ADO recordsets to the shared connection. It
' builds every service and repository on one BancoContexto, and only then calls Novo(0). The two
' small handlers give the carteira text box the common focus-in and focus-out behaviour from
' Procedures.
Imports Newtonsoft.Json
Imports Ninject
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Enums
Imports Mivorio.Empresarial.Extensoes
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento.Orcamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Validacoes
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.Fcp.Enum
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Orcamentos_Balcao
    Inherits Form

    ''' <summary>
    ''' Everything after the TabOrderManager is built runs inside one Try. If any step throws,
    ''' control jumps straight to the Catch and every later step is skipped, including Novo(0). Such
    ''' a step could be a missing column, or a CBool/CLng on blank text, or a failed query.
    ''' </summary>
    Private Sub frm_Orcamentos_Balcao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Built before the Try, so a failure in the constructor is not handled by this method's
        ' Catch; only SetTabOrder runs inside it.
        Dim TABINDEX As New TabOrderManager(Me)
        Try

            TABINDEX.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' Applies the saved column layout for this form, keyed by Me.Name, to the detail grid.
            ' CD_ITEM_REAL is forced visible later, so that column stays shown whatever this
            ' layout says.
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Detalhamento, False)

            ' Form-level flag cleared right after the layout is applied, so the form starts with
            ' it False on every load.
            SalvouConfiguracaoColunasGrid = False

            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)

            ' The status text is set and DoEvents is called before each slow server call, so the
            ' main window repaints the message before the call blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Servidor."
            Application.DoEvents()

            ' Stores the server's current date/time in Dt_Servidor once, at load; later code reads
            ' this field rather than the local clock.
            Dt_Servidor = Funcoes.Busca_DataHora_Servidor(1) ' Busca Data Atual Servidor

            Call Carrega_Imagens()

            ' The form settings are read first, then company, branch and user, in that order. Each
            ' later call can overwrite fields set by an earlier one.
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Empresa()
            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Usuario()

            Call Procedures.Cria_TxtFoco(Me) ' Seta os campos textos para serem preenchidos em maiusculo

            ' All three recordsets share the application's single connection. A client-side cursor
            ' makes ADO fetch the rows to the client, which gives a usable RecordCount and free
            ' scrolling. Both properties must be set before the recordsets are opened.
            TbCabecalho.ActiveConnection = ConexaoBd.CnBanco
            TbCabecalho.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbTotais.ActiveConnection = ConexaoBd.CnBanco
            TbTotais.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbItens.ActiveConnection = ConexaoBd.CnBanco
            TbItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Each configuration DataSet below follows the same pattern: only row 0 of table 0 is
            ' read, and only when that row exists. Otherwise every field it would set keeps its
            ' previous value. CBool on "True", "False" or numeric text works, but a DBNull column
            ' gives "" through ToString, and CBool("") throws.
            Dim Configuracao_Padrao_Pedidos As New DataSet
            Configuracao_Padrao_Pedidos = Funcoes.Get_Configuracoes_Pedidos()
            If Configuracao_Padrao_Pedidos.Tables.Count > 0 AndAlso Configuracao_Padrao_Pedidos.Tables(0).Rows.Count > 0 Then
                X_Exibir_Dados_Estoque = CBool(Configuracao_Padrao_Pedidos.Tables(0).Rows(0)("X_EXIBIR_DADOS_ESTOQUE").ToString())
                X_Ordem_Alfabetica = CBool(Configuracao_Padrao_Pedidos.Tables(0).Rows(0)("X_GERAR_ITENS_ORDEM_ALFABETICA").ToString())
                X_Finaliza_Ordem_Producao = CBool(Configuracao_Padrao_Pedidos.Tables(0).Rows(0)("X_FINALIZA_ORDEM_PRODUCAO_GERADA").ToString())
                X_Exportar_OBS_Ordem_Producao = CBool(Configuracao_Padrao_Pedidos.Tables(0).Rows(0)("X_EXPORTAR_OBS_ORDEM_PRODUCAO").ToString())
            End If
            Dim Configuracao_Padrao_Orcamento As New DataSet
            Configuracao_Padrao_Orcamento = Funcoes.Get_Configuracoes_Orcamentos()
            If Configuracao_Padrao_Orcamento.Tables.Count > 0 AndAlso Configuracao_Padrao_Orcamento.Tables(0).Rows.Count > 0 Then

                X_Sugerir_OBS_NF = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_SUGERIR_OBS_NF_PRODUTO").ToString())
                X_Valida_Estoque_Orcamento = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString())
                X_Valida_Estoque_Gerar_Pedido = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_VALIDAR_ESTOQUE_GERAR_PEDIDO").ToString())
                Cod_Status_Padrao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("CD_STATUS_PADRAO").ToString()
                Ds_Status_Padrao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("DS_STATUS_PADRAO").ToString()
                Cd_Situacao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("CD_STATUS_SITUACAO").ToString()
                Ds_Situacao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("DS_STATUS_SITUACAO").ToString()
                X_Obrigar_Situacao = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_OBRIGAR_INFORMAR_SITUACAO").ToString())
                X_OBS_Carteira_NF = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_OBS_CARTEIRA_NF").ToString())
                X_OBS_FrPagto_NF = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_OBS_FORMA_PAGAMENTO_NF").ToString())
                X_OBS_Vendedor_NF = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_OBS_VENDEDOR_NF").ToString())
                Ds_Validade_Padrao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("DS_VALIDADE_PADRAO").ToString()
                Ds_Impostos_Padrao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("DS_IMPOSTOS_PADRAO").ToString()
                Variaveis.X_Gravar_Item_Orcamento_Pesquisa = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_GRAVAR_ITENS_PESQUISA").ToString())
                ' CLng turns the stored report number into a Long, and throws when the column is
                ' blank or not numeric.
                Nr_Relatorio_Padrao = CLng(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("NR_RELATORIO_PADRAO").ToString())
                X_Validar_Carteira_Forma_Pagamento = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_VALIDAR_CARTEIRA_FORMA_PAGAMENTO").ToString())
                X_Atualizar_Valores_Tabela_Preco = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO").ToString())
                ' Kept as text, not converted, so a blank value here does not raise an error at
                ' load.
                Variaveis.Vl_Servicos_AVista_Orcamento = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("VL_SERVICOS_AVISTA").ToString()
                X_Finalizar_Orcamento_Gerar_Pedido = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_FINALIZAR_ORCAMENTO_GERAR_PEDIDO").ToString())
                X_Validar_Vencimento = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_VALIDAR_VENCIMENTO").ToString())
                Nr_Dias_Validar_Vencimento = CLng(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("NR_DIAS_PADRAO_VENCIMENTO").ToString())
                X_Atualizar_Orcamento_Vencido = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_ATUALIZAR_VALORES_FATURAR_ORCAMENTO_VENCIDO").ToString())
                Variaveis.X_Validar_Vendas_APrazo_Orcamento = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_VALIDAR_VENDAS_APRAZO").ToString())
                X_Validar_Comissao_Tabela_Preco = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_VALIDAR_COMISSAO_TABELA_PRECO").ToString())
                X_Validar_Desconto_Vl_Minimo_Venda = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_VALIDAR_DESCONTO_VL_MINIMO_VENDA").ToString())
                Variaveis.X_Exportar_Obs_Item_Orcamento = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_EXPORTAR_OBS_ITEM").ToString())
                X_Gerar_Codigo_Nome_Obs_NF = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").ToString())
                Variaveis.X_Status_Situacao_Faturamento_Limite_Orcamento = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_STATUS_SITUACAO_FATURAMENTO_LIMITE_CREDITO_DISPONIVEL").ToString())
                X_Atualiza_Valor_Unitario_Vencimento = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_ATUALIZA_VALOR_ORCAMENTO_VENCIMENTO").ToString())
                X_Faturamento_Rapido = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_FATURAMENTO_RAPIDO").ToString())
                X_Regra_OBS_Gerar_NF = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString())
                Cd_FrPagamento = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString()
                Cd_Carteira = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("CD_CARTEIRA").ToString()
                X_Utiliza_Custo_Digitado = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_UTILIZAR_VL_CUSTO_DIGITADO").ToString())
                X_Habilitar_Comissao = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_HABILITAR_COMISSAO").ToString())

                ' Vl_Frete starts from the general quote freight and may be replaced below by the
                ' default quote type's freight. For example, VL_FRETE "10" with type freight "25"
                ' gives "25". With type freight "0" it stays "10".
                Vl_Frete = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("VL_FRETE").ToString()

                X_Obrigatorio_Informar_Tipo_Orcamento = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_TIPO_ORCAMENTO").ToString())

                IsObrigatorioInformarPontoRetirada = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_PONTO_RETIRADA_OBRIGATORIO").ToString())

                X_Obrigar_Indicador_Venda = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_OBRIGAR_INDICADOR_VENDA").ToString())

                ' The default quote type is applied only when its code is numeric. A blank code
                ' leaves Cod_Tipo_Orcamento_Padrao and Ds_Tipo_Orcamento_Padrao untouched and
                ' skips the type freight check.
                If IsNumeric(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("CD_TIPO_ORCAMENTO_PADRAO").ToString()) Then
                    Cod_Tipo_Orcamento_Padrao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("CD_TIPO_ORCAMENTO_PADRAO").ToString()
                    Ds_Tipo_Orcamento_Padrao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("DS_TIPO_ORCAMENTO_PADRAO").ToString()

                    ' Only a strictly positive type freight overrides the general freight. CDbl
                    ' throws here if the column is blank while the type code is numeric.
                    If CDbl(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("Vl_FRETE_TIPO_ORCAMENTO").ToString()) > 0 Then
                        Vl_Frete = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("Vl_FRETE_TIPO_ORCAMENTO").ToString()
                    End If
                End If

                X_Metodo_Calculo_Margem = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_METODO_CALCULO_MARGEM").ToString())
                Nr_Registro_Ultimas_Vendas = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_ORCAMENTOS").ToString()

                Cod_Frete_Padrao = Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("CD_FRETE").ToString()

                X_Cancelar_Nota_Fiscal_Vinculada = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_CANCELAR_NOTA_FISCAL_VINCULADA").ToString())

                X_Exibir_Adiantamento_Cliente = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_EXIBIR_ADIANTAMENTO_CLIENTE").ToString())

                UtilizarMetodoGlobalCalculoMargem = CBool(Configuracao_Padrao_Orcamento.Tables(0).Rows(0)("X_METODO_GLOBAL_CALCULO_MARGEM").ToString())

            End If
            Dim Configuracao_Padrao_Faturamento As New DataSet
            Configuracao_Padrao_Faturamento = Funcoes.Get_Configuracoes_Faturamento()
            ' Billing configuration. NR_DIAS_AVISO_ULTIMA_VENDA goes through CLng, so it must hold
            ' a whole number.
            If Configuracao_Padrao_Faturamento.Tables.Count > 0 AndAlso Configuracao_Padrao_Faturamento.Tables(0).Rows.Count > 0 Then
                Ds_Especie_NFE = Configuracao_Padrao_Faturamento.Tables(0).Rows(0)("DS_ESPECIE").ToString()
                Ds_Marca_NFE = Configuracao_Padrao_Faturamento.Tables(0).Rows(0)("DS_MARCA").ToString()
                X_Deduzir_Desconto_Financeiro = CBool(Configuracao_Padrao_Faturamento.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString())
                Nr_Dias_Verificar_Ultima_Venda = CLng(Configuracao_Padrao_Faturamento.Tables(0).Rows(0)("NR_DIAS_AVISO_ULTIMA_VENDA").ToString())
                X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = CBool(Configuracao_Padrao_Faturamento.Tables(0).Rows(0)("X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO").ToString())
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Último Status Fluxograma Situações."
            Application.DoEvents()

            ' Picks CD_STATUS of the row whose CD_ITEM equals the company's highest CD_ITEM minus
            ' one, that is, the second-to-last step by number. With items 1–5, item 4 is read.
            ' With items 1, 2 and 5, it looks for item 4, which does not exist. The filter is
            ' built by string concatenation from Codigo_Empresa.
            Variaveis.Cod_Status_Situacao_Faturamento_Orcamento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_ITEM  = (SELECT MAX(CD_ITEM) - 1 FROM TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")", "", "")

            Dim Configuracao_Padrao_PADRAO_SISTEMA = New DataSet
            Configuracao_Padrao_PADRAO_SISTEMA = Funcoes.Get_Configuracoes_Padrao_Sistema()
            If Configuracao_Padrao_PADRAO_SISTEMA.Tables.Count > 0 AndAlso Configuracao_Padrao_PADRAO_SISTEMA.Tables(0).Rows.Count > 0 Then
                X_Pesquisa_Cod_Identificacao_Vinculado = CBool(Configuracao_Padrao_PADRAO_SISTEMA.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString())
                X_Bloquear_Lcto_Dias_Venda_Vencido = CBool(Configuracao_Padrao_PADRAO_SISTEMA.Tables(0).Rows(0)("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString())
                ' This field is passed to CBool as the raw column object rather than through
                ' ToString, unlike the other reads in this method.
                validarFiliaisCarteiraPagamento = CBool(Configuracao_Padrao_PADRAO_SISTEMA.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL"))
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Utiliza Permissões Situação."
            Application.DoEvents()

            ' Counts the company's situation-flow rows. Any count above zero turns
            ' X_Fluxograma_Situacoes on. A count of zero leaves it unchanged, because it is never
            ' set to False here.
            Dim Conta_Fluxograma = Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa)

            If Conta_Fluxograma > 0 Then
                X_Fluxograma_Situacoes = True
            End If

            Dim Configuracao_Padrao_Usuario = New DataSet
            Configuracao_Padrao_Usuario = Funcoes.Get_Configuracoes_Usuario()
            If Configuracao_Padrao_Usuario.Tables.Count > 0 AndAlso Configuracao_Padrao_Usuario.Tables(0).Rows.Count > 0 Then
                X_Permite_Desconto_Item_Promocao = CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_PERMITE_DESCONTO_ITEM_EM_PROMOCAO_PDV").ToString())
                ' This user setting can only disable the invoice button; nothing in this method
                ' enables it again.
                If CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_BLOQUEAR_GERAR_NF_AUTOMATICA").ToString()) Then
                    btn_Nota.Enabled = False
                End If

                Dim _Configuracao As Long
                ' The value is read as a number from 0 to 3, and each Case sets both
                ' update-unit-value buttons. Any other value matches no Case, so both buttons keep
                ' whatever Enabled state they already had.
                _Configuracao = CLng(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_PERMITIR_FUNCAO_ATUALIZAR_VL_UNITARIO").ToString())
                Select Case _Configuracao
                    Case 0 ' Não
                        btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Enabled = False
                        btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Enabled = False
                    Case 1 ' Sim
                        btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Enabled = True
                        btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Enabled = True
                    Case 2 ' Apenas Custo Médio
                        btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Enabled = True
                        btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Enabled = False
                    Case 3 ' Apenas Valor de Venda do Cadastro
                        btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Enabled = False
                        btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Enabled = True
                End Select

                X_Exibir_Margem = CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_EXIBIR_MARGEM_ORCAMENTOS").ToString())
                X_Copiar = CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_COPIAR_ORCAMENTO").ToString())

                ' Each of the three transfer-request buttons is disabled only when its own user
                ' permission is False. A True value leaves the button in its designer state.
                If Not CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_PERMITIR_GERAR_SOLICITACAO_TRF").ToString()) Then
                    btn_Solicitacao_Transferencia_Produtos_Estoque.Enabled = False
                End If

                If Not CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_PERMITIR_GERAR_SOLICITACAO_TRF_SEM_ESTOQUE").ToString()) Then
                    btn_Solicitacao_Transferencia_Produtos_Sem_Estoque.Enabled = False
                End If

                If Not CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_PERMITIR_GERAR_SOLICITACAO_TRF_DIFERENCA_ESTOQUE").ToString()) Then
                    btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque.Enabled = False
                End If

                X_Exibir_Pendecia_Financeira_Orcamentos = CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_ORCAMENTOS").ToString())

                ' Two separate flags: one for pending financial items on quotes, read into
                ' X_Exibir_Pendecia_Financeira_Orcamentos above, and this one for the posting
                ' screen.
                _exibirPendenciaFinanceira = CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString())

                X_Comissao_Orcamento = CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_COMISSAO_ORCAMENTO").ToString())
                X_Conferencia = CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_CONFERENCIA_PRODUTOS").ToString())
                X_Permite_OC_Repetida = CBool(Configuracao_Padrao_Usuario.Tables(0).Rows(0)("X_PERMITE_LANCAR_PEDIDO_ORDEM_COMPRA_REPETIDA").ToString())

            End If

            ' The per-item cost button mirrors X_Utiliza_Custo_Digitado from the quote
            ' configuration. If that configuration had no row, the flag keeps its earlier value
            ' and the button follows it.
            If X_Utiliza_Custo_Digitado Then
                btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Enabled = True
            Else
                btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Enabled = False
            End If


            Dim Configuracao_FILIAL = New DataSet
            Configuracao_FILIAL = Funcoes.Get_Configuracoes_Filial()
            If Configuracao_FILIAL.Tables.Count > 0 AndAlso Configuracao_FILIAL.Tables(0).Rows.Count > 0 Then
                ' The branch flag is converted only when it is non-blank, so a blank column leaves
                ' X_Nome_Venda_Produto unchanged instead of making CBool throw.
                If Trim(Configuracao_FILIAL.Tables(0).Rows(0)("X_NOME_VENDA_MATERIAIS").ToString()) <> "" Then
                    X_Nome_Venda_Produto = CBool(Configuracao_FILIAL.Tables(0).Rows(0)("X_NOME_VENDA_MATERIAIS").ToString())
                End If
            End If

            ' The PDV customisation is loaded only for logins other than the master user. For the
            ' master user, X_PDV keeps its previous value.
            If DescricaoLoginConectar <> Ds_Usuario_Master Then
                X_PDV = Procedures.Get_Personalizacao_PDV()
            End If

            Call Alinha_Header()

            ' Set after the saved column layout from the start of the method, so this column is
            ' shown even if the user had hidden it.
            dgv_Detalhamento.Columns("CD_ITEM_REAL").Visible = True

            lbl_PrDesconto_Cascata.Text = ""
            X_Alterou_Valores = False

            ' The copy button is disabled when the user setting X_COPIAR_ORCAMENTO is False. If
            ' the user configuration had no row, X_Copiar keeps its prior value.
            If Not X_Copiar Then
                btn_Copiar.Enabled = False
            End If

            ' When the form is opened by frm_Busca_Orcamentos_Pendentes, the main tab control is
            ' hidden. Because And does not short-circuit, both comparisons are always evaluated.
            If String.IsNullOrEmpty(Called) = False And Called = "frm_Busca_Orcamentos_Pendentes" Then
                tab_Principal.Visible = False
            End If

            ' Runs only when both the PDV flag and the per-state requirement flag are set. The
            ' state code is taken from the main window's status bar: ES and PB hide the DAV print
            ' button, and every other value shows it.
            If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then

                frm_Principal.st_Status.Text = "Aguarde... Validando Perfil Requisitos PAF-ECF."
                Application.DoEvents()

                Dim UF As String = frm_Principal.st_UF.Text
                If UF = "ES" OrElse UF = "PB" Then
                    btn_Imprimir_DAV.Visible = False
                Else
                    btn_Imprimir_DAV.Visible = True
                End If

            End If

            ' The services built below receive this same context from the Ninject kernel and share
            ' it. Repositories built with RepositorioBaseEmpresarial.ObterInstancia do not take
            ' it.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            _loteServico = New LoteServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, OrigemLancamento.Orcamento)
            _estoqueServico = New EstoqueServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, OrigemLancamento.Orcamento)

            _entidadeServico = New BuscaEntidadeServico(_contexto)
            ' _usuarioRepositorio is not created in this method, so it must already exist when
            ' Load runs. Codigo_Usuario is converted to Int32 before the lookup.
            _configuracoesUsuario = _usuarioRepositorio.ObterUsuario(Convert.ToInt32(Variaveis.Codigo_Usuario))

            ' The client code is 0 when txt_Cliente is empty, otherwise the text itself. At load,
            ' before Novo(0), the box is normally empty.
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

            ' Two FaturamentoRepositorio instances exist: _repositorioFaturamento wraps
            ' Repositorio, and _faturamentoRepositorio, a few lines down, wraps
            ' RepositorioBaseEmpresarial.ObterInstancia(). Code using one is not using the other.
            _lancamentoCarteiraValidacoes = New LancamentoCarteiraValidacoesServico(Repositorio)
            _validacaoFormaPagamento = New RetornoValidacaoFormaPagamento
            _validacaoCarteira = New RetornoValidacaoCarteira()

            _repositorioFaturamento = New FaturamentoRepositorio(Repositorio)

            _orcamentoServico = New OrcamentoServico(_contexto)
            _faturamentoRepositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia())
            _empresaRepositorio = New EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia())
            _materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia())
            _orcamentoRepositorio = New OrcamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia())
            _buscaOrcamentoServico = New BuscaOrcamentoServico(_contexto)
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia(), _contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)

            _fcpServico = New FcpServico(_contexto, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

            'Gerenciamento de lotes
            If ObterConfiguracaoGerenciamentoLotesEmpresa() Then
                ' Lot entry is enabled only when the company manages lots. usaControleLote is set
                ' only in the True branch and is never cleared here.
                txtLote.Enabled = True
                btnLote.Enabled = True
                usaControleLote = True
            Else
                txtLote.Enabled = False
                btnLote.Enabled = False
            End If

            Dim _controlarLiberacaoDesconto As String

            ' Read as a string from the billing configuration of the current company and branch.
            ' An empty result leaves controlarLiberacaoDesconto at its previous value.
            _controlarLiberacaoDesconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            If _controlarLiberacaoDesconto <> "" Then
                ' Convert.ToBoolean on a string accepts only "True" or "False", in any case and
                ' with surrounding spaces. A value such as "1" throws FormatException, which lands
                ' in the Catch and skips Novo(0).
                controlarLiberacaoDesconto = Convert.ToBoolean(_controlarLiberacaoDesconto)
            End If

            ' Called last because it depends on the configuration fields, recordset connections
            ' and services set up above.
            Call Novo(0)
        Catch ex As Exception
            ' GetCurrentMethod inside the Catch still reports the Load handler's name, so the
            ' error message says which event failed.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ' Shows the hint text for the carteira field on focus. The last argument matches the one
        ' passed to SemFocus below, and the two must stay paired.
        Call Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        ' Reverses what ComFocus applied when the carteira field loses focus, using the same mode
        ' argument 1.
        Call Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub

End Class
