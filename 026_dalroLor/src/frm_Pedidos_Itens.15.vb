' Runs the lifecycle of the order-items form and the key handling of its product code box. Load
' builds the lot, stock, order, tax-reform, tax-classification and FCP services over one
' BancoContexto. It also reads whether CSV item import and discount-release control are on. Shown
' reads header fields from frm_Pedidos and copies order, billing and system configuration rows
' into form-level variables, then resets for a new item and loads header and totals. FormClosing
' checks the stored order total against the wallet minimum, offers to save unsaved edits and saves
' the grid column layout. Load fires before Shown, so the objects Load creates are already set
' when Shown runs.
Imports System.Data.SqlClient
Imports nMivorio.TabOrder
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.DBO
Imports System.Data.Common
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

#Region "Controles Principais"

    '------------------ DADOS DO PEDIDO -------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------

    '------------------------CONFIGURAÇÕES PEDIDOS-----------------------------------------------------------------

    '------------------------CONFIGURAÇÕES FATURAMENTO----------------------------- 

    '------------------------CONFIGURAÇÕES PADRÃO DO SISTEMA------------------------

#End Region

    ''' <summary>
    ''' Key presses reaching the form go to Enter_Tab along with the form and the event args. Any
    ''' exception is reported through Trata_Erros instead of propagating out of the event.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch Excecao As Exception

            ' Each handler in this form reports errors this way: the exception message plus the
            ' running method's name from reflection, so the report identifies which handler
            ' failed.
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub


    ''' <summary>
    ''' The order of steps matters: form setup first, then the ADODB recordsets, filial/company/user
    ''' settings, entity lookups and configuration rows, and only then Novo, header and totals.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            '----------------INCLUIDO 19.11.2012--------------------------
            Dim Tab_Order_Manager As New TabOrderManager(Me)
            ' The AcrossFirst tab order is applied again here, after permissions and menu hints,
            ' although Load already applied it.
            Tab_Order_Manager.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)
            '-------------------------------------------------------------

            'Alinhar Header Grid 
            Call Alinha_Header()

            'Carrega Imagens nos Botões 
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            'Cria Evento TxtFoco para Todos os Controles do Tipo Text 
            Call Cria_TxtFoco(Me)

            'ATIVAR CONEXÃO DOS RECORDSET
            TbOrcamentosItens.ActiveConnection = ConexaoBd.CnBanco
            ' Both recordsets share ConexaoBd.CnBanco and use client-side cursors, so their data
            ' is held on the client once opened.
            TbOrcamentosItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbOrcamentos_Total.ActiveConnection = ConexaoBd.CnBanco
            TbOrcamentos_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Call Carrega_Configuracoes_Filial()

            Call Carrega_Configuracoes_Empresa()

            Call Carrega_Configuracoes_Usuario()

            'PRECO DE VENDA É IGUAL A CUSTO MEDIO  ?
            X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(frm_Pedidos.txt_Cliente.Text)

            'Verificar Tipo Documento Tipo Pedido
            Cod_Tipo_Documento_Tipo_Pedido = Verificar_Tipo_Documento_Tipo_Pedido(Me, frm_Pedidos.txt_Tipo_Pedido.Text)

            ' The entity lookups run only when the client box holds a number, because its text is
            ' concatenated directly into the filter. Otherwise Ds_UF_Entidade keeps its previous
            ' value and tab_Principal's visibility is left as it was.
            If IsNumeric(frm_Pedidos.txt_Cliente.Text) = True Then

                'BUSCAR DADOS DA ENTIDADE 

                'Buscar UF Entidade
                st_Status.Text = "Aguarde... Buscando UF Entidade."
                ' DoEvents lets the status text repaint before the blocking lookup starts.
                Application.DoEvents()
                Ds_UF_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text, "", "")

                'Verificar Se Exibe Histórico Movimentação Entidade 
                st_Status.Text = "Aguarde... Verificando se Exibe Histórico Movimentação."
                Application.DoEvents()
                ' The history tab is shown only when the looked-up flag compares equal to True;
                ' any other result hides it.
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_EXIBIR_HISTORICO_MOVIMENTACAO", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text, "", "") = True Then
                    tab_Principal.Visible = True
                Else
                    tab_Principal.Visible = False
                End If

            End If

            Dim DsPrMaximoDescFrPagtoPrd As New DataSet

            ' Starts as "0" so the value stays a numeric string when the payment-form
            ' configuration returns no table or no row.
            Pr_Maximo_Desconto_FrPagto_Produto_Promocao = "0"

            DsPrMaximoDescFrPagtoPrd = Get_Configuracoes_FrPagto(frm_Pedidos.txt_FrPagto.Text)
            '--------------------------------------------------------------------------------------------------------------

            If DsPrMaximoDescFrPagtoPrd.Tables.Count > 0 Then
                If DsPrMaximoDescFrPagtoPrd.Tables(0).Rows.Count > 0 Then
                    Pr_Maximo_Desconto_FrPagto_Produto_Promocao = DsPrMaximoDescFrPagtoPrd.Tables(0).Rows(0).Item("PR_MAXIMO_DESCONTO_PRODUTO_PROMOCAO").ToString
                End If
            End If

            Dim DsConfig_Pedidos As New DataSet

            DsConfig_Pedidos = Get_Configuracoes_Pedidos()
            '--------------------------------------------------------------------------------------------------------------------------------------

            If DsConfig_Pedidos.Tables.Count > 0 Then
                ' Only the first row of the first table is read. With no row, every variable below
                ' keeps whatever value it held before Shown.
                If DsConfig_Pedidos.Tables(0).Rows.Count > 0 Then

                    X_Usa_Restricao = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_USA_RESTRICAO").ToString
                    X_Calcula_Desconto = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_CALCULA_DESCONTO").ToString
                    X_Valida_Estoque = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE").ToString
                    X_Valida_Estoque_Quantidade_Anterior = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR").ToString
                    Nr_Registro_Ultimas_Vendas = DsConfig_Pedidos.Tables(0).Rows(0).Item("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_PEDIDOS").ToString
                    X_Permitir_Valor_Zerado = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_PERMITIR_ITEM_VALOR_ZERO").ToString
                    X_UtilizaComando = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_USA_COMANDO_PEDIDO_WEB").ToString
                    X_UtilizaModelo = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_USA_MODELO_PEDIDO_WEB").ToString
                    exibirTextoEstoque = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_EXIBIR_DADOS_ESTOQUE").ToString

                    ' A null code turns into an empty string through ToString and fails IsNumeric,
                    ' so the default warehouse code and its description are replaced only when a
                    ' numeric code is present.
                    If IsNumeric(DsConfig_Pedidos.Tables(0).Rows(0).Item("CD_ALMOXARIFADO_PADRAO").ToString) = True Then
                        Cod_Almoxarifado_Padrao = DsConfig_Pedidos.Tables(0).Rows(0).Item("CD_ALMOXARIFADO_PADRAO").ToString
                        Ds_Almoxarifado_Padrao = DsConfig_Pedidos.Tables(0).Rows(0).Item("DS_ALMOXARIFADO_PADRAO").ToString
                    End If

                    X_Gerar_Observacao_Regra_Automatico = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_GERAR_OBSERVACAO_REGRA_AUTOMATICO").ToString
                    X_Obrigatorio_Informar_Data_Entrega_Itens = DsConfig_Pedidos.Tables(0).Rows(0).Item("X_OBRIGATORIO_INFORMAR_DATA_ENTREGA_ITENS").ToString()

                End If
            End If


            'CONFIGURACOES FATURAMENTO ------------------------------------------------------------------
            Dim DsConfig_Faturamento As New DataSet

            DsConfig_Faturamento = Get_Configuracoes_Faturamento()
            '--------------------------------------------------------------------------------------------------------------------------------------

            If DsConfig_Faturamento.Tables.Count > 0 Then
                If DsConfig_Faturamento.Tables(0).Rows.Count > 0 Then

                    X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = DsConfig_Faturamento.Tables(0).Rows(0).Item("X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO").ToString
                    xCalcularQuantidadeMetragem = DsConfig_Faturamento.Tables(0).Rows(0).Item("X_CALCULAR_QUANTIDADE_METRAGEM")

                End If
            End If

            'CONFIGURACOES PADRAO DO SISTEMA --------------------------------------------
            Dim DsConfig_Padrao_Sistema As New DataSet

            DsConfig_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()
            '--------------------------------------------------------------------------------------------------------------------------------------

            If DsConfig_Padrao_Sistema.Tables.Count > 0 Then
                If DsConfig_Padrao_Sistema.Tables(0).Rows.Count > 0 Then

                    X_Cod_Identificacao_OBS = DsConfig_Padrao_Sistema.Tables(0).Rows(0).Item("X_IDENTIFICACAO_MATERIAL_OBS").ToString
                    X_Pesquisa_Cod_Identificacao_Vinculado = DsConfig_Padrao_Sistema.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString

                End If
            End If

            ' A non-numeric recent-sales count, such as the empty string from a null column,
            ' becomes "0" so later code gets a number.
            If IsNumeric(Nr_Registro_Ultimas_Vendas) = False Then
                Nr_Registro_Ultimas_Vendas = "0"
            End If

            'NOVO
            Novo(0)

            ' Novo(0) runs first, so the header and totals are loaded into a form already reset
            ' for a new item.
            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            'INDICE FORMA DE PAGAMENTO -----------------------------------------------------------------------------------------------------------
            Call Get_Indice_FrPagto(Me, Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento, frm_Pedidos.txt_FrPagto.Text)
            '------------------------------------------------------------------------------------------------------------------------------------

            WindowState = FormWindowState.Maximized

            ' When opened from product registration with a positive Codigo_Pesquisado, Localizar
            ' runs and the handler returns early. That skips the finalisation check, the
            ' unavailable-lot load and the "Pronto." status.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO" 'Chamado Quando chamar Cadastro_Produtos no programa

                    If Codigo_Pesquisado > 0 Then
                        '-------------------------------------
                        Call Localizar()
                        '-------------------------------------
                        Exit Sub
                    End If

            End Select

            'VERIFICA STATUS SE GERA NOVO DOCUMENTO --------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
            Application.DoEvents()
            ' CLng plus invariant-culture formatting writes the status code as a plain integer in
            ' the filter. A non-numeric status text throws, the Catch reports it, and the rest of
            ' Shown is skipped.
            X_Finalizacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FINALIZACAO", "TBL_STATUS_GLOBAL", "CD_STATUS = " & CLng(frm_Pedidos.txt_Status.Text).ToString(Globalization.CultureInfo.InvariantCulture), "", "")

            If X_Finalizacao = True Then

                'Efetuar Pesquisa pelo Area de Hoje
                Codigo_Pesquisado = 1
                ' For a finalising status the code is forced to 1 before Localizar, whereas the
                ' product-registration path above needs a positive code already set.
                Call Localizar()

            End If
            '------------------------------------------------------------------------------------------------

            CarregarLotesQuantidadeIndisponivel(Me.ed_Pedido.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)

            ' Reached only when no early exit or exception happened above.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    ''' <summary>
    ''' The TabOrderManager is created before the Try, so an error in its constructor is not caught
    ''' by this handler.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim TabOrder_Manager As New TabOrderManager(Me)

        Try
            ' we ask the tabOrderManager to sort in Caresian mode (define the first word that comes to 
            ' you mind in this mode )
            TabOrder_Manager.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' The per-unit ST value panel starts hidden every time the form loads.
            pnl_ValorUnitarioSt.Visible = False

            ConfigurarExibicaoColunasGrid(Me.Name, dgv_Detalhamento, False)
            ' The flag is reset at load. FormClosing saves the column layout while
            ' SalvouConfiguracaoColunasGrid is False.
            Variaveis.SalvouConfiguracaoColunasGrid = False

            ' One BancoContexto from the IoC kernel is passed to the lot, stock, order,
            ' tax-reform, classification and FCP services, so all of them work through the same
            ' context.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _loteServico = New LoteServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Fcp.Enum.OrigemLancamento.Pedido)
            _estoqueServico = New EstoqueServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia(), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, Fcp.Enum.OrigemLancamento.Pedido)
            _entidadeRepositorio = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            _pedidoServico = New PedidoServico(RepositorioBaseEmpresarial.ObterInstancia(), _contexto)
            ' The CSV-import setting comes from the order configuration for the current company
            ' and filial. Note the button below is only ever made visible here, never hidden.
            _importarItensArquivo = _pedidoServico.BuscarConfiguracaoPedido(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial).ImportarItensArquivoCsv
            _repositorioFaturamento = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia())

            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia(), _contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)

            _fcpServico = New FcpServico(_contexto, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

            If _importarItensArquivo Then
                btn_ImportarItens.Visible = True
            End If
            ' The filter is built from the company and filial codes, and the result is read back
            ' as text.
            Dim result As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
            ' An empty result leaves controlarLiberacaoDesconto unchanged. Any other text goes to
            ' Convert.ToBoolean, which accepts only "True" or "False" in any letter case and
            ' otherwise throws into the Catch.
            If result <> "" Then
                controlarLiberacaoDesconto = Convert.ToBoolean(result)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    Private Sub frm_Pedidos_Itens_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The wallet-minimum check runs only when the grid has at least one row and no earlier
            ' authorization was recorded in autorizaValorInferiorMinimoCarteira.
            If dgv_Detalhamento.RowCount > 0 AndAlso autorizaValorInferiorMinimoCarteira = False Then
                ' The wallet code is formatted with the invariant culture for the same reason. A
                ' non-numeric wallet code or order code skips the check.
                Dim valorMinimo As String = ""
                Dim valorPedido As String = ""
                If IsNumeric(frm_Pedidos.txt_Carteira.Text) AndAlso IsNumeric(frm_Pedidos.lbl_Cod.Text) Then
                    ' Both values come from stored tables, so the total compared is the saved
                    ' VL_PRODUTOS and not edits still pending in the grid.
                    valorMinimo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_PEDIDOS", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & CLng(frm_Pedidos.txt_Carteira.Text).ToString(Globalization.CultureInfo.InvariantCulture), "", "")
                    valorPedido = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_PRODUTOS", "TBL_PEDIDOS", "CD_PEDIDO = " & CLng(frm_Pedidos.lbl_Cod.Text).ToString(Globalization.CultureInfo.InvariantCulture), "", "")
                End If

                ' A minimum of zero or less turns the check off. With a minimum of 500 and a
                ' stored total of 420 the user is asked to authorize. An empty or non-numeric
                ' minimum skips the check; the total goes through CDbl.
                If IsNumeric(valorMinimo) AndAlso CDbl(valorMinimo) > 0.0 AndAlso CDbl(valorPedido) < CDbl(valorMinimo) Then
                    If MsgBox("Valor Total do Pedido é Inferior ao Mínimo Configurado para a Carteira Atual." & vbCrLf &
                              "Verifique o Total do Pedido!" & vbCrLf &
                              "Deseja Efetuar Liberação?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        ' The authorization form is opened with the caller marked by the
                        ' _Minimo_Carteira suffix. The close goes on only when X_Autorizou_Credito
                        ' ends up True; otherwise it is cancelled.
                        frm_Chamou = Me.Name & "_Minimo_Carteira"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' The save prompt and the ErrorProvider check apply only to users whose permission row
            ' allows altering.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' The prompt appears only while btn_Editar is disabled, which the form treats as a
                ' record being edited and not yet saved.
                If btn_Editar.Enabled = False Then

                    ' vbOKCancel (1) plus vbAbortRetryIgnore (2) gives style 3, which is
                    ' Yes/No/Cancel. vbDefaultButton3 makes Cancel the default, so pressing Enter
                    ' keeps the form open.
                    Select Case MsgBox(Me.Text + " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbOKCancel + vbAbortRetryIgnore + vbDefaultButton3, My.Application.Info.Title)

                        Case vbCancel
                            e.Cancel = True
                            Exit Sub

                        Case vbYes

                            ' After saving, the close continues on to the ErrorProvider check
                            ' below.
                            Call GravarItens()
                            Exit Select

                        Case vbNo

                            frm_Principal.ErrorProvider.Clear()
                            '--------------Redundante------------------
                            'Ao "Não Salvar" o formulário E Se o mesmo for aberto diretamente 
                            'no menu da Janela Mdi( sem a necessidade de localizar um registro )
                            'ou caso não venha da DashBoard Produto (Cadastro de Produto 
                            'ou alguma tela de pesquisa como frm_Pesquisar_Livre
                            'será exibido uma mensagem podendo gerar duplicidade de registro.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                'Faz dispose no formulário selecionado.
                                Me.Dispose()
                            End If
                            '-------------------------------------------------------

                    End Select

                End If

                ' Runs for every user with alter permission, even when nothing was unsaved. A True
                ' result cancels the close, even after a Yes or No answer.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

            ' The Exit Sub paths above skip this step, but a close cancelled by the ErrorProvider
            ' check still saves the grid layout.
            If Not SalvouConfiguracaoColunasGrid Then
                SalvarConfiguracaoColunasGrid(Me.Name, dgv_Detalhamento, False)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " CONFIGURAÇÕES DO CÓDIGO DO PRODUTO "

    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        ' The help text and flag 0 go to ComFocus on entry; SemFocus gets flag 1 on exit.
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Letras returns the character to use, and its result replaces KeyChar, so it can change
        ' or suppress what was typed.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        'ABRIR PESQUISA 
        Try
            ' Pressing the configured search key Cd_Campo_Pesq runs the product button's click
            ' handler with these KeyDown args, just as a click on the button would.
            If e.KeyCode = Cd_Campo_Pesq Then
                'Chama Pesquisa 
                Call btn_Produto_Click(sender, e)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


End Class
