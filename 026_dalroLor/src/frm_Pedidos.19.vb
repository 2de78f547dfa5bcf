' Drives the order entry form's startup and the validation of its wallet (carteira) and
' payment-method fields. The Load handler gets the database context first and builds the services
' from it. It then copies the first row of several configuration DataSets into form-level flags
' and binds the ADODB recordsets to the shared connection. It calls Novo(0) only as its final
' step. The wallet handlers require a numeric customer before querying, then refine the
' description through Get_Carteira_Autorizada and Verificar_Itens_Autorizados_Carteira. The
' payment-method handler runs the rule check, then deletes every stored payment of the order
' before the discount is recalculated.
Imports System.Data.SqlClient
Imports ADODB
Imports Ninject
Imports dalroLor.FuncoesGenericasEnderecoEntrega
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities.Contabilidade.CST
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.ReformaTributaria
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Servicos.Interfaces
Imports Mivorio.Empresarial.TalsaRo.DataTypes
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each step runs inside one Try, so an exception at any point skips everything after it,
    ''' including Novo(0), and is only reported through Trata_Erros.
    ''' </summary>
    Private Sub frm_Pedidos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim _controladorFoco As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Dim _opcaoTabOrder As nMivorio.TabOrder.TabOrderManager.TabScheme
        Try

            ' The context must be resolved here, before the service constructors further down,
            ' because PedidoServico, ReformaTributariaServico, ClassificacaoTributariaServico and
            ' NotaFiscalVendaServico all receive _contexto.
            _contexto = Negocios.IoC.Kernel.[Get](Of BancoContexto)()

            ' The scheme is assigned by its numeric value 1 and applied to the whole form through
            ' the manager built on Me.
            _opcaoTabOrder = 1
            _controladorFoco.SetTabOrder(_opcaoTabOrder)
            ' An empty customer box is passed as 0 and any other text is passed as typed, so the
            ' address panel can be drawn before a customer is chosen.
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)

            ' Verifica Se a Empresa Utiliza Controle de Lotes
            Dim TbEmpresa As New DataSet
            ' Every configuration block below reads only Rows(0) of Tables(0), and does so only
            ' when both exist, so on an empty result the form fields keep whatever values they
            ' held before.
            TbEmpresa = Funcoes.Get_Configuracoes_Empresa()
            If TbEmpresa.Tables.Count > 0 Then
                If TbEmpresa.Tables(0).Rows.Count > 0 Then
                    EmpresaUtilizaControleLote = TbEmpresa.Tables(0).Rows(0)("X_USA_CONTROLE_LOTES").ToString
                    X_Usa_Controle_Almoxarifado = TbEmpresa.Tables(0).Rows(0)("X_USA_CONTROLE_ALMOXARIFADO").ToString
                End If
            End If
            'Carrega Imagens Padão
            Carrega_Imagens()
            Procedures.Carrega_Configuracoes_Formulario(Me)
            Procedures.Cria_TxtFoco(Me)

            ' Inicia o Objeto de Conexão com Banco de Dados
            TbPedidos.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor is set so that RecordCount on these recordsets returns a real
            ' count rather than the -1 that ADO gives for server-side forward-only cursors.
            TbPedidos.CursorLocation = CursorLocationEnum.adUseClient

            TbPedidos_Total.ActiveConnection = ConexaoBd.CnBanco
            TbPedidos_Total.CursorLocation = CursorLocationEnum.adUseClient
            ' Fim da Conexão com o Banco de Dados

            ' Carrega Parametros Padrões do Formulário BD Variaveis Globais
            Dim DtConf As New DataSet
            DtConf = Funcoes.Get_Configuracoes_Pedidos()
            If DtConf.Tables.Count > 0 Then
                If DtConf.Tables(0).Rows.Count > 0 Then
                    'Utiliza Restrição
                    X_Usa_Restricao = DtConf.Tables(0).Rows(0)("X_USA_RESTRICAO").ToString

                    'Preenche Observação da NF no Retorno do Pedido
                    X_OBS_Carteira_NF = DtConf.Tables(0).Rows(0)("X_OBS_CARTEIRA_NF").ToString
                    X_OBS_FrPagto_NF = DtConf.Tables(0).Rows(0)("X_OBS_FORMA_PAGAMENTO_NF").ToString
                    X_OBS_Vendedor_NF = DtConf.Tables(0).Rows(0)("X_OBS_VENDEDOR_NF").ToString

                    'Finaliza Ordem de Produção Gerada
                    X_Finaliza_Ordem_Producao = DtConf.Tables(0).Rows(0)("X_FINALIZA_ORDEM_PRODUCAO_GERADA").ToString

                    'Ordem Casada por Alfabeto
                    X_Ordem_Alfabetica = DtConf.Tables(0).Rows(0)("X_GERAR_ITENS_ORDEM_ALFABETICA").ToString
                    X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = DtConf.Tables(0).Rows(0)("X_ATUALIZA_VALOR_VENDA_ALTERA_FORMA_PAGAMENTO").ToString
                    X_Atualiza_Vl_Venda_Altera_Carteira = DtConf.Tables(0).Rows(0)("X_ATUALIZA_VALOR_VENDA_ALTERA_CARTEIRA").ToString
                    X_Exportar_OBS_Ordem_Producao = DtConf.Tables(0).Rows(0)("X_EXPORTAR_OBS_ORDEM_PRODUCAO").ToString

                    'Controla Estoque
                    X_Valida_Estoque = DtConf.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString
                    X_Valida_Estoque_Quantidade_Anterior = DtConf.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR").ToString

                    X_Importar_Parcelas_Pedidos_NF = DtConf.Tables(0).Rows(0)("X_EXPORTAR_PARCELAS_NF").ToString
                    X_Exportar_Cod_Pedido_OBS_NF = DtConf.Tables(0).Rows(0)("X_EXPORTAR_CODIGO_PEDIDO_OBS_NF").ToString
                    X_Validar_Vendas_APrazo_Pedidos = DtConf.Tables(0).Rows(0)("X_VALIDAR_VENDAS_APRAZO").ToString
                    X_Exportar_Obs_Item_Pedido = DtConf.Tables(0).Rows(0)("X_EXPORTAR_OBS_ITEM").ToString

                    X_Permitir_Faturar_OP_Pendente = DtConf.Tables(0).Rows(0)("X_PERMITIR_FATURAR_PEDIDO_OP_PENDENTE").ToString
                    X_Zerar_Desconto_FrPagto = DtConf.Tables(0).Rows(0)("X_ZERAR_DESCONTO_ALTERAR_FORMA_PAGAMENTO").ToString

                    ' The IsNumeric guard leaves Cod_Frete_Padrao untouched when the column is
                    ' blank or null, because in that case the default is not overwritten with
                    ' text.
                    If IsNumeric(DtConf.Tables(0).Rows(0)("CD_FRETE").ToString) = True Then
                        Cod_Frete_Padrao = DtConf.Tables(0).Rows(0)("CD_FRETE").ToString
                    End If

                    X_Faturamento_Rapido = DtConf.Tables(0).Rows(0)("X_FATURAMENTO_RAPIDO").ToString

                    X_Regra_OBS_Gerar_NF = DtConf.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString

                    'Gravar OBS do Item na OP
                    X_Gravar_OBS_Item_Ordem_Producao = DtConf.Tables(0).Rows(0)("X_GRAVAR_OBS_ITEM_ORDEM_PRODUCAO").ToString

                    'Gera as parcelas de acordo com as condições de pagamento
                    X_Gerar_Saldo_Integral = DtConf.Tables(0).Rows(0)("X_GERAR_SALDO_INTEGRAL").ToString
                    X_Obrigatorio_Informar_Tipo_Pedido = DtConf.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO").ToString

                    ' Same guard as the freight code: a non-numeric CD_TIPO_PEDIDO_PADRAO keeps
                    ' the previous Cod_Tipo_Pedido_Padrao.
                    If IsNumeric(DtConf.Tables(0).Rows(0)("CD_TIPO_PEDIDO_PADRAO").ToString) = True Then
                        Cod_Tipo_Pedido_Padrao = DtConf.Tables(0).Rows(0)("CD_TIPO_PEDIDO_PADRAO").ToString
                    End If

                    X_Obrigatorio_Informar_Numero_Ordem_Entrega = DtConf.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_NUMERO_ORDEM_ENTREGA").ToString

                    X_Gerar_Parcelas_Impressao = DtConf.Tables(0).Rows(0)("X_GERAR_PARCELAS_IMPRESSAO").ToString
                    X_Obrigatorio_Informar_Transportador = DtConf.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_TRANSPORTADOR").ToString

                    'Solicita Bloqueio de Pendência Financeira ao Faturar Pedido
                    X_Solicita_Bloqueio_Pendencia_Financeira = DtConf.Tables(0).Rows(0)("X_SOLICITA_BLOQUEIO_PENDENCIA_FINANCEIRA").ToString

                    'Exibir adiantamentos do cliente
                    X_Exibir_Adiantamento_Cliente = DtConf.Tables(0).Rows(0)("X_EXIBIR_ADIANTAMENTO_CLIENTE").ToString
                End If
            End If

            ' Carrega Parametros Padrões do Formulário Variaveis Globais
            Dim DtConf2 As New DataSet
            DtConf2 = Funcoes.Get_Configuracoes_Usuario()
            If DtConf2.Tables.Count > 0 Then
                If DtConf2.Tables(0).Rows.Count > 0 Then
                    'Bloqueia Botão Nota se Habilitado nas configurações de usuário
                    If DtConf2.Tables(0).Rows(0)("X_BLOQUEAR_GERAR_NF_AUTOMATICA").ToString Then
                        btn_Nota.Enabled = False
                    End If

                    X_Exibir_Pendecia_Financeira = DtConf2.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString
                    Pr_Maximo_Desconto_Usuario = DtConf2.Tables(0).Rows(0)("PR_MAXIMO_DESCONTO_SAIDAS").ToString
                    X_Permite_OC_Repetida = DtConf2.Tables(0).Rows(0)("X_PERMITE_LANCAR_PEDIDO_ORDEM_COMPRA_REPETIDA").ToString

                    X_Permite_Cancelar_Pedido = DtConf2.Tables(0).Rows(0)("X_PERMITE_CANCELAR_PEDIDO").ToString
                    X_Permite_Copiar = DtConf2.Tables(0).Rows(0)("X_PERMITE_COPIAR_PEDIDO").ToString
                End If
            End If

            ' Carrega Parametros Padrões do Formulário Variaveis Globais
            Dim DtConf3 As New DataSet
            DtConf3 = Funcoes.Get_Configuracoes_Faturamento()
            If DtConf3.Tables.Count > 0 Then
                If DtConf3.Tables(0).Rows.Count > 0 Then
                    Ds_Especie_NFE = DtConf3.Tables(0).Rows(0)("DS_ESPECIE").ToString
                    Ds_Marca_NFE = DtConf3.Tables(0).Rows(0)("DS_MARCA").ToString
                    ' The same numeric guard applies: Cod_Tipo_Documento changes only when the
                    ' configured document type is a number.
                    If IsNumeric(DtConf3.Tables(0).Rows(0)("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").ToString) = True Then
                        Cod_Tipo_Documento = DtConf3.Tables(0).Rows(0)("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").ToString
                    End If
                    X_Deduzir_Desconto_Financeiro = DtConf3.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString

                    Nr_Dias_Verificar_Ultima_Venda = DtConf3.Tables(0).Rows(0)("NR_DIAS_AVISO_ULTIMA_VENDA").ToString

                    X_Utiliza_Gerenciamento_Lotes = DtConf3.Tables(0).Rows(0)("X_UTILIZA_GERENCIAMENTO_LOTES").ToString
                End If
            End If

            Dim DtConf4 As New DataSet
            DtConf4 = Funcoes.Get_Configuracoes_Padrao_Sistema()
            If DtConf4.Tables.Count > 0 Then
                If DtConf4.Tables(0).Rows.Count > 0 Then
                    X_Bloquear_Lcto_Dias_Venda_Vencido = DtConf4.Tables(0).Rows(0)("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString

                    ' Unlike the other flags, this value is assigned straight from the row without
                    ' ToString, and it later picks which wallet query txt_Carteira_Validating
                    ' builds.
                    validarFiliaisCarteiraPagamento = DtConf4.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL")
                End If
            End If

            Dim dtConfigOrdemProducao As New DataSet
            dtConfigOrdemProducao = Funcoes.Get_Configuracoes_Ordem_Producao
            If dtConfigOrdemProducao.Tables.Count > 0 Then
                If dtConfigOrdemProducao.Tables(0).Rows.Count > 0 Then
                    X_Validar_Estoque_Consumo = dtConfigOrdemProducao.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_SOMENTE_PEDIDOS").ToString
                End If
            End If

            ' The copy button state always follows the user setting read above, in both
            ' directions.
            If X_Permite_Copiar = True Then
                btn_Copiar.Enabled = True
            Else
                btn_Copiar.Enabled = False
            End If

            'Esta linha foi incluída aqui pois no load do formulário é atualizado os itens do pedido, uma validação do cadastro de produtos, dessa forma é atualizada a descrição de CST, ao dar o load do formulário.
            lbl_PrDesconto_Cascata.Text = ""

            'Verifica se o usuário realizou alguma alteração nos valores dos itens no formulário de pedidos.
            X_Alterou_Valores = False

            ' These instances are created after all flags are loaded and share the single
            ' _contexto obtained at the start of the method.
            _validacaoFormaPagamento = New RetornoValidacaoFormaPagamento()
            _repositorioFaturamento = New FaturamentoRepositorio(Repositorio)

            _configuracaoPedido = _repositorioFaturamento.ObterConfiguracoesPedido(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            _entidadeRepositorio = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _pedidoServico = New Negocios.Faturamento.PedidoServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
            _notaFiscalVendaServico = New Negocios.Faturamento.NotaFiscalVendaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _processamentoPedidosApiEmpresarialServico = Negocios.IoC.Kernel.[Get](Of IProcessamentoPedidosApiEmpresarialServico)()

            ' The setting is read for the current company and branch through a WHERE clause built
            ' by concatenation.
            Dim controlarLiberacaoDescontoConfig As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            ' An empty result leaves controlarLiberacaoDesconto as it was. Any text other than a
            ' Boolean literal makes Convert.ToBoolean throw, which jumps to the Catch and skips
            ' Novo(0).
            If controlarLiberacaoDescontoConfig <> "" Then controlarLiberacaoDesconto = Convert.ToBoolean(controlarLiberacaoDescontoConfig)

            ' This call runs only after every flag, recordset connection and service above has
            ' been assigned.
            Novo(0)   ' Indica Adição do Novo Registro
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Cliente"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The typed character is replaced by whatever character code Funcoes.Numeros returns for
        ' it, so filtering happens before the text box sees the key.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try

            ' Resgata "Teclas de Atalho" do Formulario
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The customer is checked first: without a numeric customer the wallet text is cleared and no
    ''' lookup runs. This is because both the query and Get_Carteira_Autorizada depend on
    ''' txt_Cliente.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            ' Verifica se Cliente nao Preenchido
            If Not IsNumeric(txt_Cliente.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
                Exit Sub
            ElseIf txt_Carteira.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            ElseIf txt_Carteira.Text = Variaveis.txt_DescCampo Then
                'Sai da Rotina se os campos forem iguais
                Exit Sub
            End If

            ' Consistência do Campo Inserido
            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status text repaint before the blocking query starts.
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset
                Tb.ActiveConnection = ConexaoBd.CnBanco
                Tb.CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String
                If validarFiliaisCarteiraPagamento Then
                    ' CInt here and CLng in the other branch differ in range: a code above
                    ' 2147483647 passes IsNumeric but overflows CInt, and that overflow lands in
                    ' the outer Catch.
                    Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True)
                Else
                    ' Only wallets flagged for sales and active are accepted. The code is
                    ' converted to Long before it is concatenated, so the SQL receives a number,
                    ' not the raw text.
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CLng(txt_Carteira.Text) & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Sql)
                Try
                    Sql = String.Empty
                    ' RecordCount is reliable here only because the cursor location was set to
                    ' client side above.
                    If Tb.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the validation keeps focus in the wallet field until a valid
                        ' code is entered.
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = Tb.Fields("DS_CARTEIRA").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                        ' The plain description just read is passed in and replaced by what
                        ' Get_Carteira_Autorizada returns for this customer.
                        lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                    End If
                Finally
                    ' The recordset is closed in Finally so it is released even when reading
                    ' DS_CARTEIRA or the authorization check throws.
                    Fechar_Recordset(Tb)
                End Try
                Tb = Nothing

                ' This check runs after every numeric lookup, whether or not a wallet was found.
                Verificar_Itens_Autorizados_Carteira()
            Else
                lbl_Carteira.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The search is refused without a numeric customer, matching the rule in the
            ' Validating handler.
            If Not IsNumeric(txt_Cliente.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' The shared search form is told which field called it through Variaveis.frm_Nome,
            ' built from this form's name plus "_Carteira".
            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

            ' After the search closes, the description is re-evaluated against the customer in the
            ' same way as after typing a code.
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Procedures.SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try

            ' Resgata "Teclas de Atalho" do Formulario
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            ' Verifica se Campo Vazio
            If Not IsNumeric(txt_Cliente.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_FrPagto.Text = ""
                Exit Sub
            ElseIf txt_FrPagto.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            ElseIf txt_FrPagto.Text = Variaveis.txt_DescCampo Then
                'Sai da Rotina se os campos forem iguais
                Exit Sub
            End If

            ' The business rules run before anything is deleted. A rule failure raises
            ' ValidarFormaPagamentoExcecao, which is handled by the first Catch below.
            ValidarRegrasFormaPagamento()
            ' The same early exit is repeated because ValidarRegrasFormaPagamento may leave the
            ' field equal to Variaveis.txt_DescCampo. In that case no payments are removed and no
            ' discount is recalculated.
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Payments are deleted before the discount check, so any accepted change of payment
            ' method discards every payment already stored for this order.
            ExcluirPagamentos()

            Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
        Catch ex As Entities.Excecoes.ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Removes all receivable payment entries whose origin is this order, identified by the number
    ''' in txt_Codigo.
    ''' </summary>
    Private Sub ExcluirPagamentos()
        ' With txt_Codigo empty there is no order number to key the service on, so nothing is
        ' created or deleted.
        If txt_Codigo.Text <> "" Then
            ' Convert.ToInt32 throws on non-numeric or out-of-range text; the exception propagates
            ' to the caller's Catch, so the discount step after it is skipped.
            _lancamentoServico = New Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirTodosPagamentos()
        End If
    End Sub

#End Region

End Class
