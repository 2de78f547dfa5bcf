' Sets up and runs the budget entry form. Load sets the tab order and user permissions, attaches
' the two ADO recordsets to the shared connection, and builds the repositories and services used
' later. It then copies configuration rows from several sources into form-level variables that the
' rest of the class reads, and ends with Novo(0). Shown runs after Load and either looks up a
' record whose code was handed in by the calling screen or just reports ready in the status bar.
' The handlers that wrap their work in Try report failures through Trata_Erros with the handler's
' name instead of letting them escape.
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.ComponentModel
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Orcamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Repositorio.Fiscal
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Padroes
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Declarações de Variáveis"

#End Region

#Region "Procedimentos do Formulário"
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Closing is not done directly. The button sends the key configured as Cd_Sair to the
            ' form, wrapped in braces as SendKeys expects, so whatever handles that key does the
            ' exit, and the button and the shortcut follow the same path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            ' The exception is reported with the handler name appended and then swallowed, so a
            ' failure here leaves the form open.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Orcamentos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' A record is looked up at once only when frm_Nome is CHAMOU_CADASTRO and
            ' Codigo_Pesquisado is greater than zero. A zero or negative code, or any other caller
            ' name, only sets the status text and leaves the form as Load prepared it.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        frm_Principal.st_Status.Text = "Pronto."
                    End If
                Case Else
                    frm_Principal.st_Status.Text = "Pronto."
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Orcamentos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim _tabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        Dim _scheme As nMivorio.TabOrder.TabOrderManager.TabScheme

        Try

            '*** Realiza a troca do TAB pelo ENTER, mas não AFETA campos MEMO
            _scheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            _tabOrder.SetTabOrder(_scheme)

            ' Permissions are checked against TbPermissoes and applied to this form's controls
            ' before any data or configuration is loaded.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Both recordsets share the application's open connection and use client-side cursors.
            ' With ADO, client cursors keep the fetched rows on the client, which allows
            ' navigation, sorting and RecordCount there.
            TbOrcamentos.ActiveConnection = ConexaoBd.CnBanco
            TbOrcamentos.CursorLocation = CursorLocationEnum.adUseClient
            TbOrcamentos_Total.ActiveConnection = ConexaoBd.CnBanco
            TbOrcamentos_Total.CursorLocation = CursorLocationEnum.adUseClient

            ' This context is resolved once and passed to most of the services below.
            ' _entidadeServico makes its own Get call, so whether it shares this instance depends
            ' on the container binding.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            ' The budget configuration is built for the current company and branch and stored in
            ' the shared Variaveis module, not in a form field.
            Variaveis.ConfiguracoesDoOrcamento = New OrcamentoConfiguracao(Codigo_Empresa, Codigo_Filial)
            _entidadeRepositorio = New EntidadeRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _buscaOrcamentoServico = New BuscaOrcamentoServico(_contexto)
            _empresaRepositorio = New EmpresaRepositorio(Repositorio)
            _orcamentoRepositorio = New OrcamentoRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _entidadeServico = New BuscaEntidadeServico(IoC.Kernel.Get(Of BancoContexto)())
            _faturamentoConfiguracao = New FaturamentoRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _reformaTributariaServico = New ReformaTributariaServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
            _notaFiscalVendaServico = New NotaFiscalVendaServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _orcamentoServico = New OrcamentoServico(_contexto)

            '*** Configurações de Orçamentos
            Dim dsConfig_Orcamento As New DataSet
            ' Only the first row of the first table is read. If the query returns no table or no
            ' rows, every budget setting below keeps whatever value it already had.
            dsConfig_Orcamento = Get_Configuracoes_Orcamentos()
            If dsConfig_Orcamento.Tables.Count > 0 AndAlso dsConfig_Orcamento.Tables(0).Rows.Count > 0 Then

                Cod_Status_Padrao = dsConfig_Orcamento.Tables(0).Rows(0)("CD_STATUS_PADRAO").ToString
                Ds_Status_Padrao = dsConfig_Orcamento.Tables(0).Rows(0)("DS_STATUS_PADRAO").ToString
                Cd_Situacao = dsConfig_Orcamento.Tables(0).Rows(0)("CD_STATUS_SITUACAO").ToString
                Ds_Situacao = dsConfig_Orcamento.Tables(0).Rows(0)("DS_STATUS_SITUACAO").ToString
                X_Obrigar_Situacao = dsConfig_Orcamento.Tables(0).Rows(0)("X_OBRIGAR_INFORMAR_SITUACAO").ToString
                X_OBS_Carteira_NF = dsConfig_Orcamento.Tables(0).Rows(0)("X_OBS_CARTEIRA_NF").ToString
                X_OBS_FrPagto_NF = dsConfig_Orcamento.Tables(0).Rows(0)("X_OBS_FORMA_PAGAMENTO_NF").ToString
                X_OBS_Vendedor_NF = dsConfig_Orcamento.Tables(0).Rows(0)("X_OBS_VENDEDOR_NF").ToString
                Ds_Validade_Padrao = dsConfig_Orcamento.Tables(0).Rows(0)("DS_VALIDADE_PADRAO").ToString
                Ds_Impostos_Padrao = dsConfig_Orcamento.Tables(0).Rows(0)("DS_IMPOSTOS_PADRAO").ToString
                X_Gravar_Item_Orcamento_Pesquisa = dsConfig_Orcamento.Tables(0).Rows(0)("X_GRAVAR_ITENS_PESQUISA").ToString
                Nr_Relatorio_Padrao = dsConfig_Orcamento.Tables(0).Rows(0)("NR_RELATORIO_PADRAO").ToString
                X_Atualizar_Valores_Tabela_Preco = dsConfig_Orcamento.Tables(0).Rows(0)("X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO").ToString
                X_Finalizar_Orcamento_Gerar_Pedido = dsConfig_Orcamento.Tables(0).Rows(0)("X_FINALIZAR_ORCAMENTO_GERAR_PEDIDO").ToString
                X_Validar_Vencimento = dsConfig_Orcamento.Tables(0).Rows(0)("X_VALIDAR_VENCIMENTO").ToString
                Nr_Dias_Validar_Vencimento = dsConfig_Orcamento.Tables(0).Rows(0)("NR_DIAS_PADRAO_VENCIMENTO").ToString
                X_Atualizar_Orcamento_Vencido = dsConfig_Orcamento.Tables(0).Rows(0)("X_ATUALIZAR_VALORES_FATURAR_ORCAMENTO_VENCIDO").ToString
                X_Validar_Vendas_APrazo_Orcamento = dsConfig_Orcamento.Tables(0).Rows(0)("X_VALIDAR_VENDAS_APRAZO").ToString
                X_Exportar_Obs_Item_Orcamento = dsConfig_Orcamento.Tables(0).Rows(0)("X_EXPORTAR_OBS_ITEM").ToString
                X_Gerar_Codigo_Nome_Obs_NF = dsConfig_Orcamento.Tables(0).Rows(0)("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").ToString
                X_Status_Situacao_Faturamento_Limite_Orcamento = dsConfig_Orcamento.Tables(0).Rows(0)("X_STATUS_SITUACAO_FATURAMENTO_LIMITE_CREDITO_DISPONIVEL").ToString
                X_Faturamento_Rapido = dsConfig_Orcamento.Tables(0).Rows(0)("X_FATURAMENTO_RAPIDO").ToString
                X_Regra_OBS_Gerar_NF = dsConfig_Orcamento.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString
                Cd_FrPagamento = dsConfig_Orcamento.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString
                Cd_Carteira = dsConfig_Orcamento.Tables(0).Rows(0)("CD_CARTEIRA").ToString
                X_Valida_Estoque_Gerar_Pedido = dsConfig_Orcamento.Tables(0).Rows(0)("X_VALIDAR_ESTOQUE_GERAR_PEDIDO").ToString
                Vl_Frete = dsConfig_Orcamento.Tables(0).Rows(0)("VL_FRETE").ToString
                X_Obrigatorio_Informar_Tipo_Orcamento = dsConfig_Orcamento.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_TIPO_ORCAMENTO").ToString
                X_Obrigar_Indicador_Venda = dsConfig_Orcamento.Tables(0).Rows(0)("X_OBRIGAR_INDICADOR_VENDA").ToString
                ' The default budget type is taken only when its stored code is numeric. Its
                ' freight then replaces the general VL_FRETE only when greater than zero. For
                ' example, a general freight of 10 with a type freight of 0 stays 10, while a type
                ' freight of 15 makes it 15.
                If IsNumeric(dsConfig_Orcamento.Tables(0).Rows(0)("CD_TIPO_ORCAMENTO_PADRAO").ToString) Then
                    Cod_Tipo_Orcamento_Padrao = dsConfig_Orcamento.Tables(0).Rows(0)("CD_TIPO_ORCAMENTO_PADRAO").ToString
                    Ds_Tipo_Orcamento_Padrao = dsConfig_Orcamento.Tables(0).Rows(0)("DS_TIPO_ORCAMENTO_PADRAO").ToString
                    If dsConfig_Orcamento.Tables(0).Rows(0)("Vl_FRETE_TIPO_ORCAMENTO").ToString > 0 Then
                        Vl_Frete = dsConfig_Orcamento.Tables(0).Rows(0)("Vl_FRETE_TIPO_ORCAMENTO").ToString
                    End If
                End If
                ' The default freight code and the client advance flag are read whether or not a
                ' default budget type exists.
                Cod_Frete_Padrao = dsConfig_Orcamento.Tables(0).Rows(0)("CD_FRETE").ToString
                X_Exibir_Adiantamento_Cliente = dsConfig_Orcamento.Tables(0).Rows(0)("X_EXIBIR_ADIANTAMENTO_CLIENTE").ToString

            End If

            Dim dsUsuario As New DataSet
            dsUsuario = Get_Configuracoes_Usuario()
            If dsUsuario.Tables.Count > 0 AndAlso dsUsuario.Tables(0).Rows.Count > 0 Then
                ' A user flagged to block automatic invoice generation gets the Nota button
                ' disabled. Nothing here enables it again, so the designer state applies
                ' otherwise.
                If CBool(dsUsuario.Tables(0).Rows(0)("X_BLOQUEAR_GERAR_NF_AUTOMATICA").ToString) Then
                    btn_Nota.Enabled = False
                End If
                ' These per-user flags control pending-finance display, window blocking, copying,
                ' repeated purchase orders, unit price editing, promotional discounts and the
                ' maximum discount percentage.
                X_Exibir_Pendecia_Financeira = dsUsuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString
                X_Bloquear_Janela_Orcamento = dsUsuario.Tables(0).Rows(0)("X_BLOQUEAR_TELA_AUTORIZACAO_PENDENTE").ToString
                X_Copiar = dsUsuario.Tables(0).Rows(0)("X_COPIAR_ORCAMENTO").ToString
                X_Exibir_Pendecia_Financeira_Orcamentos = dsUsuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_ORCAMENTOS").ToString
                X_Permite_OC_Repetida = dsUsuario.Tables(0).Rows(0)("X_PERMITE_LANCAR_PEDIDO_ORDEM_COMPRA_REPETIDA").ToString
                permiteEditarValorUnitario = dsUsuario.Tables(0).Rows(0)("X_ALTERA_VALOR_ORCAMENTO")
                X_Permite_Desconto_Item_Promocao = dsUsuario.Tables(0).Rows(0)("X_PERMITE_DESCONTO_ITEM_EM_PROMOCAO_PDV").ToString
                PrMaximoDescontoUsuario = dsUsuario.Tables(0).Rows(0)("PR_MAXIMO_DESCONTO_SAIDAS").ToString
            End If

            '*** PARAMETROS DE FATURAMENTO

            Dim dsFaturamentoParametros As New DataSet
            ' Billing parameters follow the same first-row-only rule. With no rows, the NF-e
            ' species, brand, discount deduction, last-sale warning days and lot management flag
            ' keep their prior values.
            dsFaturamentoParametros = Get_Configuracoes_Faturamento()
            If dsFaturamentoParametros.Tables.Count > 0 AndAlso dsFaturamentoParametros.Tables(0).Rows.Count > 0 Then
                Ds_Especie_NFE = dsFaturamentoParametros.Tables(0).Rows(0)("DS_ESPECIE").ToString
                Ds_Marca_NFE = dsFaturamentoParametros.Tables(0).Rows(0)("DS_MARCA").ToString
                X_Deduzir_Desconto_Financeiro = dsFaturamentoParametros.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString
                Nr_Dias_Verificar_Ultima_Venda = dsFaturamentoParametros.Tables(0).Rows(0)("NR_DIAS_AVISO_ULTIMA_VENDA").ToString
                X_Utiliza_Gerenciamento_Lotes = dsFaturamentoParametros.Tables(0).Rows(0)("X_UTILIZA_GERENCIAMENTO_LOTES").ToString
            End If

            '*** CONFIGURAÇÕES PADRÃO SISTEMA
            Dim dsConfiguracoesPadraoSistema As New DataSet
            ' System defaults supply the linked identification code search, the overdue sale
            ' blocking flag and the branch validation of clients for payment carteira.
            dsConfiguracoesPadraoSistema = Get_Configuracoes_Padrao_Sistema()
            If dsConfiguracoesPadraoSistema.Tables.Count > 0 AndAlso dsConfiguracoesPadraoSistema.Tables(0).Rows.Count > 0 Then
                X_Pesquisa_Cod_Identificacao_Vinculado = dsConfiguracoesPadraoSistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                X_Bloquear_Lcto_Dias_Venda_Vencido = dsConfiguracoesPadraoSistema.Tables(0).Rows(0)("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString
                validarFiliaisCarteiraPagamento = dsConfiguracoesPadraoSistema.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL")
            End If

            Dim dsEmpresa As New DataSet
            ' Only the warehouse control flag is taken from the company configuration.
            dsEmpresa = Get_Configuracoes_Empresa()
            If dsEmpresa.Tables.Count > 0 AndAlso dsEmpresa.Tables(0).Rows.Count > 0 Then
                X_Usa_Controle_Almoxarifado = dsEmpresa.Tables(0).Rows(0)("X_USA_CONTROLE_ALMOXARIFADO").ToString
            End If

            ' The changed-values flag is cleared so a freshly loaded form does not start out
            ' marked as edited.
            X_Alterou_Valores = False
            ' Copying is disabled when the user setting read above does not allow it. When no user
            ' row was found, X_Copiar keeps its prior value.
            If X_Copiar = False Then
                btn_Copiar.Enabled = False
            End If
            lbl_PrDesconto_Cascata.Text = ""

            ' The PDV personalization is queried only for logins other than the master user. For
            ' the master login, X_PDV keeps its current value.
            If Not DescricaoLoginConectar = Variaveis.Ds_Usuario_Master Then
                X_PDV = Get_Personalizacao_PDV()
            End If

            ' The DAV print button is changed only in PDV mode when the state profile requirement
            ' flag is set. It is then hidden for ES and PB and shown for every other state in
            ' st_UF. Outside that condition it keeps its designer visibility.
            If X_PDV = True And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then
                frm_Principal.st_Status.Text = "Aguarde... Validando Perfil Requisitos PAF-ECF."
                ' DoEvents lets the status bar repaint the waiting message before the state check
                ' runs on the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Select Case frm_Principal.st_UF.Text
                    Case "ES", "PB"
                        btn_Imprimir_DAV.Visible = False
                    Case Else
                        btn_Imprimir_DAV.Visible = True
                End Select
            End If

            ' A fresh payment method validation result is created for each load, so no earlier
            ' validation outcome carries into the new form.
            _validacaoFormaPagamento = New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento()

            _repositorioFaturamento = New FaturamentoRepositorio(Repositorio)
            _buscaConfiguracaoPadrao = New BuscarConfiguracaoPadraoSistemaServico(_contexto)

            ' The promotional-product discount apportioning flag comes from the configuration
            ' service rather than from the DataSet queries above.
            X_Ratear_Desconto_Produto_Promocao = _buscaConfiguracaoPadrao.BuscarConfiguracaoPadraoSistema.RatearDescontoProdutoPromocao

            ' The discount release flag is read straight from the billing configuration table for
            ' the current company and branch. An empty result leaves controlarLiberacaoDesconto
            ' unchanged. Any other text goes through Convert.ToBoolean, which accepts "True" or
            ' "False" in any letter case.
            Dim _controlarLiberacaoDesconto As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            If _controlarLiberacaoDesconto <> "" Then
                controlarLiberacaoDesconto = Convert.ToBoolean(_controlarLiberacaoDesconto)
            End If

            ' Novo(0) is called last, so it runs only after every configuration variable and
            ' service above has been assigned.
            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "TextBox"

    Private Sub txt_Cliente_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        ' Focus entry passes the hint text and index 1 to ComFocus. The LostFocus handler below
        ' passes the same index to SemFocus, so the two calls act as a pair.
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Each keystroke is replaced by what Letras returns for it, which lets Letras change the
        ' character before the text box receives it.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            ' Pressing the configured search key runs the same lookup as clicking the client
            ' button. The KeyEventArgs is passed on as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cliente_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
