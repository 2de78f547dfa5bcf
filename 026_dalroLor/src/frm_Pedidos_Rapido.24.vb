' Loads and edits quick sales orders in a Windows Forms screen. The Load handler reads company,
' order, user, system, billing and production-order settings into form-level flags, binds the
' shared recordsets to the open connection, builds the order services and starts a blank order
' with Novo(0). The carteira and forma de pagamento fields each share one pattern: focus hint, a
' key filter, a search key that opens the shared lookup form, and Validating logic that checks the
' typed code. Validating a payment method runs its rule check before deleting the order's existing
' payments and recalculating the discount. FormClosing asks whether to save when the form is in
' edit mode.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports AutoMapper
Imports Ninject
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Comum
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Fiscal
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Pedidos_Rapido
    Inherits Form

    ''' <summary>
    ''' Every step runs inside one Try, so a failed conversion or query in any settings block jumps
    ''' to the Catch and skips all later steps, including the service setup and Novo(0).
    ''' </summary>
    Private Sub frm_Pedidos_Rapido_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim _tabOrderManager As TabOrderManager = New TabOrderManager(Me)

        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)

            Dim Ds_Parametros As New DataSet
            Ds_Parametros = Funcoes.Get_Configuracoes_Empresa()
            ' Each settings block reads only the first row of the first table; when the table or
            ' row is missing, the flags it would set keep their earlier values.
            If Ds_Parametros.Tables.Count > 0 AndAlso Ds_Parametros.Tables(0).Rows.Count > 0 Then
                EmpresaUtilizaControleLote = CBool(Ds_Parametros.Tables(0).Rows(0)("X_USA_CONTROLE_LOTES").ToString)
                X_Usa_Controle_Almoxarifado = CBool(Ds_Parametros.Tables(0).Rows(0)("X_USA_CONTROLE_ALMOXARIFADO").ToString)

            End If

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Empresa()
            Call Carrega_Configuracoes_Usuario()

            Call Cria_TxtFoco(Me)
            ' Client-side cursors make ADO fill the recordset locally, which gives a real
            ' RecordCount for the counts this form relies on.
            TbPedidos.ActiveConnection = CnBanco
            TbPedidos.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbPedidos_Total.ActiveConnection = CnBanco
            TbPedidos_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbPedidosItens.ActiveConnection = CnBanco
            TbPedidosItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim Ds_Pedidos As New DataSet
            Ds_Pedidos = Funcoes.Get_Configuracoes_Pedidos()
            If Ds_Pedidos.Tables.Count > 0 AndAlso Ds_Pedidos.Tables(0).Rows.Count > 0 Then
                X_Valida_Estoque = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString)
                Nr_Registro_Ultimas_Vendas = CType(Ds_Pedidos.Tables(0).Rows(0)("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_PEDIDOS").ToString, String)
                X_Finaliza_Ordem_Producao = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_FINALIZA_ORDEM_PRODUCAO_GERADA").ToString)
                X_Ordem_Alfabetica = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_GERAR_ITENS_ORDEM_ALFABETICA").ToString)
                X_Exportar_OBS_Ordem_Producao = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_EXPORTAR_OBS_ORDEM_PRODUCAO").ToString)
                X_Exportar_Cod_Pedido_OBS_NF = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_EXPORTAR_CODIGO_PEDIDO_OBS_NF").ToString)
                X_Valida_Estoque_Quantidade_Anterior = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR").ToString)
                X_Validar_Vendas_APrazo_Pedidos = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_VALIDAR_VENDAS_APRAZO").ToString)
                X_Exportar_Obs_Item_Pedido = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_EXPORTAR_OBS_ITEM").ToString)
                X_Permitir_Faturar_OP_Pendente = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_PERMITIR_FATURAR_PEDIDO_OP_PENDENTE").ToString)
                X_Zerar_Desconto_FrPagto = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_ZERAR_DESCONTO_ALTERAR_FORMA_PAGAMENTO").ToString)
                X_Regra_OBS_Gerar_NF = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString)

                ' CD_FRETE replaces the default freight code only when it is numeric; an empty or
                ' text value leaves Cod_Frete_Padrao as it was.
                If IsNumeric(Ds_Pedidos.Tables(0).Rows(0)("CD_FRETE").ToString) Then
                    Cod_Frete_Padrao = Ds_Pedidos.Tables(0).Rows(0)("CD_FRETE").ToString
                End If

                ' The almoxarifado code and its description are taken together, and only when the
                ' code is numeric, so the pair stays consistent.
                If IsNumeric(Ds_Pedidos.Tables(0).Rows(0)("CD_ALMOXARIFADO_PADRAO").ToString) Then
                    Cod_Almoxarifado_Padrao = Ds_Pedidos.Tables(0).Rows(0)("CD_ALMOXARIFADO_PADRAO").ToString
                    Ds_Almoxarifado_Padrao = Ds_Pedidos.Tables(0).Rows(0)("DS_ALMOXARIFADO_PADRAO").ToString
                End If

                X_Obrigatorio_Informar_Tipo_Pedido = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO").ToString)
                If IsNumeric(Ds_Pedidos.Tables(0).Rows(0)("CD_TIPO_PEDIDO_PADRAO").ToString) Then
                    Cod_Tipo_Pedido_Padrao = Ds_Pedidos.Tables(0).Rows(0)("CD_TIPO_PEDIDO_PADRAO").ToString
                End If

                X_Obrigatorio_Informar_Numero_Ordem_Entrega = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_NUMERO_ORDEM_ENTREGA").ToString)
                X_Gerar_Parcelas_Impressao = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_GERAR_PARCELAS_IMPRESSAO").ToString)
                X_Obrigatorio_Informar_Data_Entrega_Itens = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_DATA_ENTREGA_ITENS").ToString)
                X_Obrigatorio_Informar_Transportador = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_TRANSPORTADOR").ToString)
                X_Solicita_Bloqueio_Pendencia_Financeira = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_SOLICITA_BLOQUEIO_PENDENCIA_FINANCEIRA").ToString)
                X_Exibe_Estoque_Almoxarifado_Pedido_Rapido = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_EXIBE_ESTOQUE_ALMOXARIFADO_PEDIDO_RAPIDO").ToString)
                X_Exibir_Adiantamento_Cliente = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_EXIBIR_ADIANTAMENTO_CLIENTE").ToString)
                _atualizaValorVendaNaAlteracaoFormaPagamento = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_ATUALIZA_VALOR_VENDA_ALTERA_FORMA_PAGAMENTO").ToString)
                exibirTextoEstoque = CBool(Ds_Pedidos.Tables(0).Rows(0)("X_EXIBIR_DADOS_ESTOQUE").ToString())
            End If

            Dim Ds_Usuario As New DataSet
            Ds_Usuario = Funcoes.Get_Configuracoes_Usuario()
            If Ds_Usuario.Tables.Count > 0 AndAlso Ds_Usuario.Tables(0).Rows.Count > 0 Then
                X_Exibir_Pendecia_Financeira = CBool(Ds_Usuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString)
                Pr_Maximo_Desconto_Usuario = Ds_Usuario.Tables(0).Rows(0)("PR_MAXIMO_DESCONTO_SAIDAS").ToString
                X_Permite_Cancelar_Pedido = CBool(Ds_Usuario.Tables(0).Rows(0)("X_PERMITE_CANCELAR_PEDIDO").ToString)
                X_Permite_Copiar = CBool(Ds_Usuario.Tables(0).Rows(0)("X_PERMITE_COPIAR_PEDIDO").ToString)
            End If

            Dim dsConfigSistema As New DataSet
            dsConfigSistema = Funcoes.Get_Configuracoes_Padrao_Sistema()
            If dsConfigSistema.Tables.Count > 0 AndAlso dsConfigSistema.Tables(0).Rows.Count > 0 Then
                X_Pesquisa_Cod_Identificacao_Vinculado = CBool(dsConfigSistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString)
                X_Bloquear_Lcto_Dias_Venda_Vencido = CBool(dsConfigSistema.Tables(0).Rows(0)("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString)
                validarFiliaisCarteiraPagamento = CBool(dsConfigSistema.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL"))
            End If

            Dim dsFaturamento As New DataSet
            dsFaturamento = Funcoes.Get_Configuracoes_Faturamento()

            If dsFaturamento.Tables.Count > 0 AndAlso dsFaturamento.Tables(0).Rows.Count > 0 Then
                Ds_Especie_NFE = dsFaturamento.Tables(0).Rows(0)("DS_ESPECIE").ToString
                Ds_Marca_NFE = dsFaturamento.Tables(0).Rows(0)("DS_MARCA").ToString
                X_Deduzir_Desconto_Financeiro = CBool(dsFaturamento.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString)
                ' CLng on the text throws on an empty value, which ends Load through the Catch
                ' below.
                Nr_Dias_Verificar_Ultima_Venda = CLng(dsFaturamento.Tables(0).Rows(0)("NR_DIAS_AVISO_ULTIMA_VENDA").ToString)
                X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = CBool(dsFaturamento.Tables(0).Rows(0)("X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO").ToString)
            End If

            Dim dsConfigOP As New DataSet
            dsConfigOP = Funcoes.Get_Configuracoes_Ordem_Producao()

            If dsConfigOP.Tables.Count > 0 AndAlso dsConfigOP.Tables(0).Rows.Count > 0 Then
                X_Validar_Estoque_Consumo = CBool(dsConfigOP.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_SOMENTE_PEDIDOS").ToString)
            End If

            ' The services are built after all settings are read and before Novo(0), and they
            ' share the same _context instance from the IoC kernel.
            _context = IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
            _pedidoServico = New Mivorio.Empresarial.Negocios.Faturamento.PedidoServico(RepositorioBaseEmpresarial.ObterInstancia, _context)
            _repositorioFaturamento = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _reformaTributariaServico = New ReformaTributaria.ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _context)
            _classificacaoTributariaServico = New Contabilidade.ClassificacaoTributariaServico(_context)
            _fcpServico = New Fcp.FcpServico(_context, CInt(Codigo_Filial), CInt(Codigo_Empresa))
            ' Guarantees a numeric string for later use, e.g. an empty value read from settings
            ' becomes "0".
            If Not IsNumeric(Nr_Registro_Ultimas_Vendas) Then Nr_Registro_Ultimas_Vendas = "0"

            ' The copy button mirrors the user-level flag; if the user settings row was missing,
            ' the flag's earlier value decides.
            If X_Permite_Copiar Then
                btn_Copiar.Enabled = True
            Else
                btn_Copiar.Enabled = False
            End If

            Call Alinha_Header()

            X_Alterou_Valores = False

            ' Novo(0) runs only after every setting and service above is in place, so the blank
            ' order sees the loaded configuration.
            Call Novo(0)

            Call ExibirEnderecoEntrega()

            _tabOrderManager.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' Saved column settings are applied first, so hiding CD_ITEM afterwards keeps that
            ' column hidden whatever the saved layout says.
            ConfigurarExibicaoColunasGrid(Name, dgv_Detalhamento, False)

            SalvouConfiguracaoColunasGrid = False

            dgv_Detalhamento.Columns.Item("CD_ITEM").Visible = False

            ' Reads one column for the current company and branch; an empty result leaves
            ' controlarLiberacaoDesconto unchanged, and Convert.ToBoolean accepts only "True" or
            ' "False" text, throwing on anything else.
            Dim busca As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            If busca <> String.Empty Then
                controlarLiberacaoDesconto = Convert.ToBoolean(busca)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' Shows the field hint on entry; SemFocus undoes it when the field is left.
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character is passed by its code through Numeros and the returned code becomes
        ' the character the textbox receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try
            ' The configured search key opens the same lookup as the carteira button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only an unknown numeric code cancels the focus change; an empty or non-numeric entry shows
    ''' an error icon but lets the user leave the field.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Carteira.Validating

        Try

            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
            ElseIf txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            Else
                ' IsNumeric here ensures the text concatenated into the query, and passed to CInt,
                ' is a number.
                If IsNumeric(txt_Carteira.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                    ' DoEvents lets the status bar repaint with the wait message before the
                    ' blocking query runs.
                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb_Dados As New ADODB.Recordset
                    Tb_Dados.ActiveConnection = CnBanco
                    Tb_Dados.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim SQL = ""

                    ' With branch validation on, the query comes from ValidarFiliaisCarteira;
                    ' otherwise only active, sale-only carteiras with that code match.
                    If validarFiliaisCarteiraPagamento Then
                        SQL = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True)
                    Else
                        SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA" &
                          " WHERE CD_CARTEIRA = " & txt_Carteira.Text &
                          " AND (X_SOMENTE_VENDA = 1)" &
                          " AND (X_ATIVO = 1)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Dados, SQL)

                    SQL = String.Empty

                    ' No matching row sets e.Cancel, keeping focus in the field until a valid code
                    ' is entered.
                    If Tb_Dados.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = Tb_Dados.Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Tb_Dados.Close()
                    Tb_Dados = Nothing

                    ' A carteira change re-checks any items already in the grid against the new
                    ' carteira.
                    If dgv_Detalhamento.RowCount > 0 Then
                        Call Verificar_Itens_Autorizados_Carteira()
                    End If
                Else
                    lbl_Carteira.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' frm_Nome must be set before opening the shared search form; the suffix marks which field
        ' of this form started the search.
        frm_Nome = Me.Name & "_Carteira"

        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_FrPagto.Validating

        Try
            ' A payment method is checked only once a numeric client code exists; otherwise the
            ' payment code is cleared and the error is shown on the client field.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_FrPagto.Text = ""
            Else
                If txt_FrPagto.Text = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    lbl_FrPagto.Text = ""
                ElseIf txt_FrPagto.Text = txt_DescCampo Then
                    Exit Sub
                Else
                    ' Validation comes first, so a rule failure throws before the order's payments
                    ' are deleted or the discount recalculated.
                    ValidarRegrasFormaPagamento()
                    ExcluirPagamentos()
                    Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
                End If
            End If
        Catch ex As ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub ExcluirPagamentos()

        ' Payments are deleted only when the order has a code; Convert.ToInt32 throws if that text
        ' is not numeric.
        If txt_Codigo.Text <> "" Then
            ' The service is scoped to receivable payments of this sales order, so
            ' ExcluirTodosPagamentos works only on them.
            _lancamentoServico = New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OrdemVenda, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirTodosPagamentos()
        End If

    End Sub

    Private Sub ValidarRegrasFormaPagamento()
        Try
            ' Clears any earlier error icon first, so a stale message does not stay after a
            ' successful check.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim retornoValidacao = PreencherObjetoValidarFormaPagamento()
            ' The result is kept in _validacaoFormaPagamento for other methods, and its
            ' description fills the label.
            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(retornoValidacao)

            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao
        Catch ex As Exception
            ' Rethrows unchanged, leaving ValidarFormaPagamentoExcecao to the callers' specific
            ' Catch blocks.
            Throw
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Dim SQL As String = txt_FrPagto.Text
                frm_Nome = Me.Name & "_FrPagto"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
                ' The rules run only if the search left a payment code in the field; a cancelled
                ' search changes nothing.
                If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                    ValidarRegrasFormaPagamento()
                    ExcluirPagamentos()
                    Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
                End If
            End If
        Catch ex As ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Pedidos_Rapido_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' The save prompt is offered only to users with alteration permission; others skip
            ' straight past the whole check.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled edit button means the form is in edit mode with possibly unsaved
                ' changes.
                If Not btn_Editar.Enabled Then
                    ' Entrou em Modo de Edição
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbOKCancel + vbAbortRetryIgnore + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                        ' vbOKCancel (1) plus vbAbortRetryIgnore (2) adds up to 3, the
                        ' Yes/No/Cancel button set, and vbDefaultButton3 makes Cancel the default,
                        ' which is why the cases test Yes, No and Cancel.
                        Case Is = vbYes
                            ' Saving happens only when the order meets the minimum; otherwise
                            ' closing is cancelled and the user stays on the form.
                            If Verifica_Minimo_Pedido() Then
                                Call Gravar(0)
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case Is = vbCancel

                            e.Cancel = True
                            Exit Sub
                        Case Is = vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' Choosing No disposes the form only when the close comes from the
                            ' parent MDI form closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' For the Yes and No paths the final cancel decision comes from the error-provider
                ' check, replacing any value set earlier in this handler.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlFrete_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete.GotFocus
        ' Same focus hint pattern as the other fields, with 0 as the last argument instead of 1.
        Call ComFocus(Me, txt_VlFrete, "Valor do Frete da Nota Fiscal.", 0)

    End Sub

End Class
