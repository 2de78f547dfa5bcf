' Sets up the counter-order (balcão) form and validates its carteira and payment-method fields.
' The Load handler binds ADODB recordsets to the shared connection and copies company, order,
' user, system-default and invoicing settings into form fields. It then builds the services from
' the IoC context and only after that calls Novo(0). txt_Carteira_Validating uses the
' validarFiliaisCarteiraPagamento flag read at load to pick its lookup query.
' txt_FrPagto_Validating calls ValidarRegrasFormaPagamento, which can set the field back to
' Variaveis.txt_DescCampo; the caller checks for that value before it deletes payments and
' recomputes the discount.
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports System
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports dalroLor.frm_CRM_Principal
Imports Mivorio.Empresarial.Negocios
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Entities.CustosEntrada
Imports Mivorio.Empresarial.Negocios.Produtos
Imports Mivorio.Empresarial.Entities.Produtos
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports System.Configuration
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios.PrecoProdutos
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Entities.OrcamentosCompra
Imports Mivorio.MercosMobile
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Servicos
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports System.Linq
Imports Ninject
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Entities.CRM.Enumeradores
Imports Mivorio.Empresarial.Negocios.Correios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.CRM

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form


#Region " Rotina Principal "




    ''' <summary>
    ''' Settings and services are all set before Novo(0) runs. Any exception skips the remaining
    ''' steps and is reported through Trata_Erros with this method's name.
    ''' </summary>
    Private Sub frm_Pedidos_Balcao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The manager is created outside the Try. Its tab order is applied twice: here, and again
        ' after Novo(0) and the grid column setup.
        Dim tb As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            ' Setting the constructor TabScheme = AutoDock 
            tb.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)


            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            Procedures.Dicas_BarraMenu(Me, bar_Menu)

            Dim ds_ConfiguracoesEmpresa As New DataSet

            ds_ConfiguracoesEmpresa = Funcoes.Get_Configuracoes_Empresa()

            ' Every settings DataSet below is read only when it has a table with at least one row,
            ' and only the first row is used. When that row is missing, the fields keep whatever
            ' values they already had.
            If ds_ConfiguracoesEmpresa.Tables.Count > 0 AndAlso ds_ConfiguracoesEmpresa.Tables(0).Rows.Count > 0 Then
                EmpresaUtilizaControleLote = ds_ConfiguracoesEmpresa.Tables(0).Rows(0).Item("X_USA_CONTROLE_LOTES").ToString()

            End If

            Carrega_Imagens()

            Procedures.Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Empresa()
            Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Usuario()

            Procedures.Cria_TxtFoco(Me)

            _entidadeRepositorio = New EntidadeRepositorio()

            ' All three recordsets share ConexaoBd.CnBanco and use client-side cursors, so ADO
            ' reports an exact RecordCount for them.
            TbOrcamentos.ActiveConnection = ConexaoBd.CnBanco
            TbOrcamentos.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbOrcamentos_Total.ActiveConnection = ConexaoBd.CnBanco
            TbOrcamentos_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbOrcamentosItens.ActiveConnection = ConexaoBd.CnBanco
            TbOrcamentosItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient


            Dim ds_ConfiguracoesPedidos As New DataSet
            ds_ConfiguracoesPedidos = Funcoes.Get_Configuracoes_Pedidos()

            If ds_ConfiguracoesPedidos.Tables.Count > 0 AndAlso ds_ConfiguracoesPedidos.Tables(0).Rows.Count > 0 Then
                ' Column values are turned into strings with ToString and then assigned to the
                ' form's fields, which may convert them to their own types.
                Me.X_OBS_Carteira_NF = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_OBS_CARTEIRA_NF").ToString()
                Me.X_OBS_FrPagto_NF = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_OBS_FORMA_PAGAMENTO_NF").ToString()
                Me.X_OBS_Vendedor_NF = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_OBS_VENDEDOR_NF").ToString()

                Me.X_Valida_Estoque = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE").ToString()
                Me.X_Exibir_Dados_Estoque = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_EXIBIR_DADOS_ESTOQUE").ToString()
                X_Ordem_Alfabetica = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_GERAR_ITENS_ORDEM_ALFABETICA").ToString()
                Me.X_Finaliza_Ordem_Producao = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_FINALIZA_ORDEM_PRODUCAO_GERADA").ToString()
                Me.X_Exportar_OBS_Ordem_Producao = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_EXPORTAR_OBS_ORDEM_PRODUCAO").ToString()
                Me.X_Importar_Parcelas_Pedidos_NF = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_EXPORTAR_PARCELAS_NF").ToString()
                Me.X_Permitir_Faturar_OP_Pendente = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_PERMITIR_FATURAR_PEDIDO_OP_PENDENTE").ToString()
                Me.X_Exportar_Cod_Pedido_OBS_NF = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_EXPORTAR_CODIGO_PEDIDO_OBS_NF").ToString()
                Me.X_Valida_Estoque_Quantidade_Anterior = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR").ToString()
                Variaveis.X_Validar_Vendas_APrazo_Pedidos = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_VALIDAR_VENDAS_APRAZO").ToString()
                Variaveis.X_Exportar_Obs_Item_Pedido = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_EXPORTAR_OBS_ITEM").ToString()
                Me.X_Zerar_Desconto_FrPagto = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_ZERAR_DESCONTO_ALTERAR_FORMA_PAGAMENTO").ToString()


                ' A code column is copied only when its text is numeric. A NULL gives an empty
                ' string, IsNumeric("") is False, so the current default code stays.
                If IsNumeric(ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("CD_FRETE").ToString()) = True Then
                    Me.Cod_Frete_Padrao = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("CD_FRETE").ToString()

                End If

                Me.X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_ATUALIZA_VALOR_VENDA_ALTERA_FORMA_PAGAMENTO").ToString()
                Me.X_Atualiza_Vl_Venda_Altera_Carteira = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_ATUALIZA_VALOR_VENDA_ALTERA_CARTEIRA").ToString()

                ' The almoxarifado description is copied only together with a numeric code, so the
                ' two values never come from different sources.
                If IsNumeric(ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("CD_ALMOXARIFADO_PADRAO").ToString()) = True Then
                    Me.Cod_Almoxarifado_Padrao = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("CD_ALMOXARIFADO_PADRAO").ToString()
                    Me.Ds_Almoxarifado_Padrao = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("DS_ALMOXARIFADO_PADRAO").ToString()
                End If

                Me.X_Faturamento_Rapido = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_FATURAMENTO_RAPIDO").ToString()

                Me.X_Regra_OBS_Gerar_NF = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString()
                Me.X_Gerar_Saldo_Integral = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_GERAR_SALDO_INTEGRAL").ToString()

                Me.X_Obrigatorio_Informar_Tipo_Pedido = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO").ToString()

                If IsNumeric(ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("CD_TIPO_PEDIDO_PADRAO").ToString()) = True Then
                    Me.Cod_Tipo_Pedido_Padrao = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("CD_TIPO_PEDIDO_PADRAO").ToString()
                End If

                Me.X_Obrigatorio_Informar_Numero_Ordem_Entrega = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_OBRIGATORIO_INFORMAR_NUMERO_ORDEM_ENTREGA").ToString()
                Me.X_Gerar_Parcelas_Impressao = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_GERAR_PARCELAS_IMPRESSAO").ToString()

                Me.X_Obrigatorio_Informar_Transportador = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_OBRIGATORIO_INFORMAR_TRANSPORTADOR").ToString()
                Me.X_Solicita_Bloqueio_Pendencia_Financeira = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_SOLICITA_BLOQUEIO_PENDENCIA_FINANCEIRA").ToString()
                Me.X_Exibir_Adiantamento_Cliente = ds_ConfiguracoesPedidos.Tables(0).Rows(0).Item("X_EXIBIR_ADIANTAMENTO_CLIENTE").ToString()
            End If

            Dim ds_ConfiguracoesUsuario As New DataSet
            ds_ConfiguracoesUsuario = Funcoes.Get_Configuracoes_Usuario()

            If ds_ConfiguracoesUsuario.Tables.Count > 0 AndAlso ds_ConfiguracoesUsuario.Tables(0).Rows.Count > 0 Then
                ' This setting can only disable the invoice button. A False value leaves the
                ' button as it was.
                If CBool(ds_ConfiguracoesUsuario.Tables(0).Rows(0).Item("X_BLOQUEAR_GERAR_NF_AUTOMATICA").ToString()) Then btn_Nota.Enabled = False


                Me.X_Exibir_Pendecia_Financeira = ds_ConfiguracoesUsuario.Tables(0).Rows(0).Item("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString()
                Me.Pr_Maximo_Desconto_Usuario = ds_ConfiguracoesUsuario.Tables(0).Rows(0).Item("PR_MAXIMO_DESCONTO_SAIDAS").ToString()
                Me.X_Permite_Cancelar_Pedido = ds_ConfiguracoesUsuario.Tables(0).Rows(0).Item("X_PERMITE_CANCELAR_PEDIDO").ToString()
                Me.X_Permite_Copiar = ds_ConfiguracoesUsuario.Tables(0).Rows(0).Item("X_PERMITE_COPIAR_PEDIDO").ToString()
            End If

            Dim ds_ConfiguracoesPadraoSistema As New DataSet
            ds_ConfiguracoesPadraoSistema = Funcoes.Get_Configuracoes_Padrao_Sistema()

            If ds_ConfiguracoesPadraoSistema.Tables.Count > 0 AndAlso ds_ConfiguracoesPadraoSistema.Tables(0).Rows.Count > 0 Then
                Me.X_Pesquisa_Cod_Identificacao_Vinculado = ds_ConfiguracoesPadraoSistema.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString()

                Me.X_Bloquear_Lcto_Dias_Venda_Vencido = ds_ConfiguracoesPadraoSistema.Tables(0).Rows(0).Item("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString()

                ' The raw column value is stored without ToString. txt_Carteira_Validating uses it
                ' to choose between the filial-aware query and the plain carteira query.
                validarFiliaisCarteiraPagamento = ds_ConfiguracoesPadraoSistema.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL")
            End If

            Dim ds_ConfiguracoesFaturamento As New DataSet
            ds_ConfiguracoesFaturamento = Funcoes.Get_Configuracoes_Faturamento()

            If ds_ConfiguracoesFaturamento.Tables.Count > 0 AndAlso ds_ConfiguracoesFaturamento.Tables(0).Rows.Count > 0 Then
                Me.Ds_Especie_NFE = ds_ConfiguracoesFaturamento.Tables(0).Rows(0).Item("DS_ESPECIE").ToString()
                Me.Ds_Marca_NFE = ds_ConfiguracoesFaturamento.Tables(0).Rows(0).Item("DS_MARCA").ToString()

                If IsNumeric(ds_ConfiguracoesFaturamento.Tables(0).Rows(0).Item("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").ToString()) = True Then
                    Me.Cod_Tipo_Documento = ds_ConfiguracoesFaturamento.Tables(0).Rows(0).Item("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").ToString()
                End If

                Me.X_Deduzir_Desconto_Financeiro = ds_ConfiguracoesFaturamento.Tables(0).Rows(0).Item("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString()

                Me.Nr_Dias_Verificar_Ultima_Venda = ds_ConfiguracoesFaturamento.Tables(0).Rows(0).Item("NR_DIAS_AVISO_ULTIMA_VENDA").ToString()
                Me.X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = ds_ConfiguracoesFaturamento.Tables(0).Rows(0).Item("X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO").ToString()

                ' Like validarFiliaisCarteiraPagamento, this flag is taken as the raw column value
                ' rather than as text.
                Me.xCalcularQuantidadeMetragem = ds_ConfiguracoesFaturamento.Tables(0).Rows(0).Item("X_CALCULAR_QUANTIDADE_METRAGEM")
            End If

            ' The copy button's state follows the user's X_PERMITE_COPIAR_PEDIDO setting loaded
            ' above.
            If Me.X_Permite_Copiar = True Then
                btn_Copiar.Enabled = True
            Else
                btn_Copiar.Enabled = False
            End If


            Alinha_Header()
            ' The change flag is cleared once loading is done, before the new order is started.
            X_Alterou_Valores = False

            ' The context is resolved first because every service built below takes it.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            _validacaoFormaPagamento = New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento()

            _repositorioFaturamento = New FaturamentoRepositorio(Repositorio)
            _pedidoServico = New PedidoServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
            _entidadeServico = New BuscaEntidadeServico(_contexto)

            ' The FCP service is bound to the filial and company that are current when the form
            ' loads.
            _fcpServico = New Fcp.FcpServico(_contexto, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

            ' Novo(0) is called only after all settings fields and services exist.
            Novo(0)

            tb.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' The saved column layout is applied first. The forced column settings that follow
            ' therefore override it.
            Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Detalhamento, False)
            Variaveis.SalvouConfiguracaoColunasGrid = False

            ' Para exibir os endereços de entrega
            ExibirEnderecoEntrega(txt_Cliente.Text)

            ' VL_LIQUIDO is always shown right after VL_UNITARIO. For example, if VL_UNITARIO has
            ' DisplayIndex 5, VL_LIQUIDO gets 6.
            dgv_Detalhamento.Columns("VL_LIQUIDO").Visible = True
            dgv_Detalhamento.Columns("VL_LIQUIDO").DisplayIndex = dgv_Detalhamento.Columns("VL_UNITARIO").DisplayIndex + 1
            dgv_Detalhamento.Columns("CD_ITEM").Visible = False

            ' Reads one column from the invoicing configuration table, filtered by the current
            ' company and filial.
            Dim controlarLiberacaoDescontoStr As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                             Me.Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO",
                                                                             "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                                                             "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
            ' An empty result leaves controlarLiberacaoDesconto unchanged. Otherwise
            ' Convert.ToBoolean parses the text, for example "True" or "False".
            If controlarLiberacaoDescontoStr <> "" Then controlarLiberacaoDesconto = Convert.ToBoolean(controlarLiberacaoDescontoStr)

        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub


#End Region


#Region " Carteira "
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ' ComFocus and SemFocus are paired on this field, one on entering and one on leaving.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character is replaced by the code that Funcoes.Numeros returns for it, which
        ' filters what can be entered.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the configured search key opens the same lookup as the carteira button.
            If CType(e.KeyCode, Integer) = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only a code that is numeric but not found sets e.Cancel and keeps focus here. An empty or
    ''' non-numeric code shows an error but still lets focus leave.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If
            ' If the text still equals Variaveis.txt_DescCampo, nothing more is done and no query
            ' runs.
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Tb_Carteira As Recordset
                Tb_Carteira = New Recordset
                Tb_Carteira.ActiveConnection = ConexaoBd.CnBanco
                Tb_Carteira.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim sql As String
                ' With the filial check on, Funcoes.ValidarFiliaisCarteira builds the query.
                ' Otherwise only active carteiras marked for sales match the typed code.
                If validarFiliaisCarteiraPagamento = True Then
                    sql = Funcoes.ValidarFiliaisCarteira(txt_Carteira.Text, False, True)
                Else
                    sql = "SELECT DS_CARTEIRA " &
                         "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                         "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND " &
                         "(X_SOMENTE_VENDA = 1) AND " &
                         "(X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Carteira, sql)
                sql = String.Empty

                ' This zero check works because of the client-side cursor set just above.
                If Tb_Carteira.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label first gets the stored description. Get_Carteira_Autorizada then
                    ' receives it with the client code, and its return value replaces the label.
                    lbl_Carteira.Text = Tb_Carteira("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

                End If
                ' The recordset is closed and released on both the found and the not-found paths.
                Tb_Carteira.Close()
                Tb_Carteira = Nothing

                ' The grid items are checked against the carteira whenever rows exist, including
                ' when the code was not found.
                If dgv_Detalhamento.RowCount > 0 Then Verificar_Itens_Autorizados_Carteira()

            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        ' Variaveis.frm_Nome gets this form's name plus "_Carteira" before the shared lookup form
        ' opens.
        Variaveis.frm_Nome = Me.Name & "_Carteira"

        Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        ' The label is recomputed after the lookup closes, using the carteira and client codes as
        ' they are at that point.
        lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
    End Sub
#End Region


#Region " Forma de Pagamento "

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If CType(e.KeyCode, Integer) = Variaveis.Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False without querying when Funcoes.Contains matches lbl_Cod.Text with "" or "0".
    ''' Otherwise it reads the payment method's X_VERIFICA_PARCELAS flag.
    ''' </summary>
    Private Function VerificarParcelas() As Boolean

        If Funcoes.Contains(lbl_Cod.Text, "", "0") Then
            Return False
        End If

        ' Val followed by CLng turns the text into a whole number: "12" gives 12 and "" gives 0.
        Return Repositorio.BuscarPorQuery(Of Boolean)($"SELECT X_VERIFICA_PARCELAS FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {CLng(Val(txt_FrPagto.Text))}")


    End Function

    ''' <summary>
    ''' The steps run in a fixed order: check the client, check for an empty code, skip an unchanged
    ''' code, validate the rules, check again for the txt_DescCampo value, delete payments, then
    ''' recompute the discount.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' With no numeric client, the payment code is cleared and the error is shown on the
            ' client field instead.
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft) : txt_FrPagto.Text = "" : Exit Sub
            End If

            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""

                Exit Sub
            End If

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ValidarRegrasFormaPagamento()
            ' ValidarRegrasFormaPagamento sets the text back to txt_DescCampo when the user
            ' declines recalculating the parcels. This check then stops before any payment is
            ' deleted.
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ExcluirPagamentos()

            Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
        Catch ex As ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Runs only when txt_Codigo has text. It removes every receivable payment recorded for that
    ''' sales order.
    ''' </summary>
    Private Sub ExcluirPagamentos()
        If txt_Codigo.Text <> "" Then
            ' A new service is created on each call, scoped to the sales-order origin, the
            ' receivable type and the order code parsed with Convert.ToInt32.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.PedidoVenda, TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirTodosPagamentos()
        End If
    End Sub
    ''' <summary>
    ''' Every exception is rethrown unchanged, so the caller's ValidarFormaPagamentoExcecao handler
    ''' can tell rule failures from other errors.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try

            ' The previous error mark is cleared before validating, so a stale message does not
            ' stay next to a valid code.
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim retornoValidacaoFormaPagamento As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento = PreencherObjetoValidarFormaPagamento()

            ' The result is kept in _validacaoFormaPagamento and supplies the description, the
            ' discount and the recalculation flag used below.
            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(retornoValidacaoFormaPagamento)

            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao

            txt_VlDesconto.Text = Format(Convert.ToDouble(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")
            ' The percentage is the discount divided by the invoice total, times 100. For example,
            ' 50,00 on a total of 1.000,00 gives 5,00. With no discount the literal "0,00" is
            ' used.
            txt_PrDesconto.Text = If(_validacaoFormaPagamento.Lancamento.ValorDesconto > 0, Format(CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotalNF.Text) * 100, "Standard"), "0,00")

            ' The parcel logic below runs only when the order in lbl_Cod already has items in
            ' TBL_PEDIDOS_ITENS.
            If Funcoes.retornarValorConsulta(Of Integer)($"SELECT COUNT(*) FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {lbl_Cod.Text}", 0, False) > 0 Then

                ' The question is asked only when the code differs from txt_DescCampo and the
                ' order has a numeric txt_Codigo.
                If Variaveis.txt_DescCampo <> txt_FrPagto.Text AndAlso IsNumeric(txt_Codigo.Text) Then
                    RecalcularParcelas = _validacaoFormaPagamento.RecalcularParcelas

                    If Not RecalcularParcelas Then

                        ' When the validation result does not force recalculation, the user
                        ' confirms it. No is the default button.
                        RecalcularParcelas = MsgBox("Parcelas serão recalculadas, confirmar?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes


                    End If

                End If

                ' If the user declines on a saved order, the field gets txt_DescCampo back, which
                ' the caller detects. If txt_Codigo is not numeric, recalculation is always turned
                ' on.
                If Not RecalcularParcelas AndAlso IsNumeric(txt_Codigo.Text) Then
                    txt_FrPagto.Text = Variaveis.txt_DescCampo
                    Exit Sub
                Else
                    RecalcularParcelas = True

                End If
            End If

        Catch ex As Exception
            Throw


        End Try
    End Sub



#End Region


End Class
