' Implements the toolbar, startup and supplier/carrier entry handling of the purchase-invoice
' entry form. Load resolves services from the Ninject kernel, reads company, branch, purchasing,
' financial and user settings into form fields, and then calls Novo(0) and Instancias. Shown runs
' after Load and adjusts the screen for the public-sector activity branch, relying on the
' _adequacaoRamoAtividadeServico that Load created. Toolbar buttons only send a keystroke, so the
' form's shortcut handling does the real work. The supplier box accepts a code or an unformatted
' CPF/CNPJ, checks it against SEL_FORNECEDORES, then loads the supplier's defaults and shows the
' supplier's notes.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.IntegracaoBigData.Dtos
Imports Mivorio.Empresarial.IntegracaoBigData.Response
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Negocios.Estoque.Interfaces
Imports Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Builders
Imports Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Dtos
Imports Mivorio.Empresarial.Negocios.IoC
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
Imports Mivorio.Empresarial.Repositorio.Compras
Imports Mivorio.Empresarial.Repositorio.Padroes

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Declaração das Variáveis"

#End Region

#Region "Botões da Barra de Menu"

    ''' <summary>
    ''' Every toolbar handler here works the same way: it asks Busca_Descricao_Tecla for the key
    ''' name tied to its code and queues that key with SendKeys, wrapped in braces as SendKeys
    ''' requires for named keys (for example "{F5}"). The keyboard shortcut and the button therefore
    ''' share one code path.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Set before the keystroke is queued, so frm_Chamou already names this form when the
            ' search runs.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            ' Each catch in this file passes the message and the current method name, read through
            ' reflection, to Trata_Erros, so the error report shows which event failed.
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Teclas de Atalho do Formulário"



#End Region

#Region "Carregas as Listas que vão Alimentar os Componentes"


#End Region

#Region "Load do Formulário"

    ''' <summary>
    ''' Shown fires after Load has finished, so the services and settings that Load set up are
    ''' already available here.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' When a record code was passed in, the record is loaded and the screen
                    ' adjusted, and Exit Sub skips the later call. This keeps the adjustment to
                    ' one run, which matters because each run adds a menu item. With a code of
                    ' zero or less, control falls out of the Select to the shared call below.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        AdequarTelaConformeRamoAtividade(Codigo_Empresa)
                        Exit Sub
                    End If
                Case "frm_NFe_Consulta_Documentos_Destinados"
                    ' The NF-e import search opens first and Localizar runs after it. There is no
                    ' Exit Sub in this case, so control also reaches the adjustment below.
                    Centra_Pesquisa(frm_Importar_NFe_NotaFiscal_Entrada, "", False, False)
                    Call Localizar()
            End Select

            AdequarTelaConformeRamoAtividade(Codigo_Empresa)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the purchasing services and the repository from _contextoIoc, so it must run after
    ''' Load has resolved that context.
    ''' </summary>
    Private Sub Instancias()

        Try
            _comprasServico = New CompraServico(_contextoIoc, Codigo_Empresa, Codigo_Filial)
            _notaCompraRepositorio = New NotaCompraRepositorio(_repositorio)
            _buscarComprasServico = New BuscarComprasServico(_contextoIoc)
            _buscaEntidadeServico = New BuscaEntidadeServico(_contextoIoc)

        Catch ex As Exception
            ' The original exception is replaced by a generic message. Because this is called
            ' inside Load's Try, the failure ends up in Load's Trata_Erros, and the Load steps
            ' after the call are skipped.
            Throw New Exception("Erro ao inicializar Instancias")
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' The database context comes first because AdequacaoRamoAtividadeServico, the
            ' default-configuration search and Instancias are all built from it.
            _contextoIoc = Kernel.Get(Of BancoContexto)()
            _empresarialRecalculoEstoqueOrquestradorServico = Kernel.Get(Of IRecalculoEstoqueOrquestradorServico)()
            _filtrosRecalcularEstoqueEnvioDtoBuilder = New FiltrosRecalcularEstoqueEnvioDtoBuilder(Nothing)
            _adequacaoRamoAtividadeServico = New AdequacaoRamoAtividadeServico(_contextoIoc, Codigo_Empresa)
            _buscaConfiguracaoPadrao = New BuscarConfiguracaoPadraoSistemaServico(_contextoIoc)

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Client-side ADODB cursors make RecordCount available once the recordset is open,
            ' which the record checks on this form depend on.
            TbNFEntrada.ActiveConnection = CnBanco
            TbNFEntrada.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbNFEntrada_Total.ActiveConnection = CnBanco
            TbNFEntrada_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Filial."
            ' DoEvents lets the status bar repaint with the wait message before the blocking
            ' lookup starts.
            System.Windows.Forms.Application.DoEvents()

            ' Filters on the company and branch codes currently in use and reads only the
            ' NR_CPFCNPJ column.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS_PESQUISA", "CD_EMPRESA = " & CStr(Codigo_Empresa) & " AND CD_FILIAL = " & CStr(Codigo_Filial), "", "")

            'Configurações da Filial
            Dim dsDadosConf As New DataSet
            dsDadosConf = Get_Configuracoes_Compras()
            ' Each settings block below copies values only when a table and its first row exist.
            ' If none comes back, the fields keep whatever they held before, and any rows after
            ' the first are ignored.
            If dsDadosConf.Tables.Count > 0 Then
                If dsDadosConf.Tables(0).Rows.Count > 0 Then
                    Me.X_Excluir_Custos_Cancelar_NF = dsDadosConf.Tables(0).Rows(0).Item("X_EXCLUIR_CUSTOS_DESDOBRADOS_AO_CANCELAR_NF").ToString
                    Me.X_Excluir_Lancamento_CTB_Cancelar_NF = dsDadosConf.Tables(0).Rows(0).Item("X_EXCLUIR_LANCAMENTO_CTB_AO_CANCELAR_NF").ToString
                    Me.X_Detalhar_Parcelas_Automatico = dsDadosConf.Tables(0).Rows(0).Item("X_DETALHAR_PARCELAS_AUTOMATICAMENTE").ToString
                    Me.X_Detalhar_Custos_Automatico = dsDadosConf.Tables(0).Rows(0).Item("X_DETALHAR_CUSTOS_AUTOMATICAMENTE").ToString
                    Me.X_Detalhar_Imposto_Retido_Automatico = dsDadosConf.Tables(0).Rows(0).Item("X_DETALHAR_IMPOSTO_RETIDO_AUTOMATICAMENTE").ToString
                    Me.X_Imprimir_Lcto_Finalizar = dsDadosConf.Tables(0).Rows(0).Item("X_IMPRIMIR_LANCAMENTO_ATUAL_FINALIZAR_LANCAMENTO").ToString
                    Me.X_Verificar_Qtde_OC = dsDadosConf.Tables(0).Rows(0).Item("X_VERIFICAR_QTDE_NF_ORDEM_COMPRA_IMPORTADA").ToString
                    Me.X_Gerar_Adiantamento_Devolucao_NF = dsDadosConf.Tables(0).Rows(0).Item("X_GERAR_ADIANTAMENTO_DEVOLUCAO_NF").ToString
                    Me.X_Descontar_Retidos = dsDadosConf.Tables(0).Rows(0).Item("X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO").ToString
                    Me.X_Gerar_Conferencia_Importar_XML = dsDadosConf.Tables(0).Rows(0).Item("X_GERAR_CONFERENCIA_NF_ENTRADA_IMPORTAR_XML").ToString
                    Me.X_Obrigatorio_Fornecedor_57_8 = dsDadosConf.Tables(0).Rows(0).Item("X_OBRIGATORIO_FORNECEDOR_DESTINO_SPED_SINTEGRA").ToString
                End If
            End If

            Dim dsDadosFilial As New DataSet
            dsDadosFilial = Get_Configuracoes_Filial()
            If dsDadosFilial.Tables.Count > 0 Then
                If dsDadosFilial.Tables(0).Rows.Count > 0 Then
                    Nr_Regime_Apuracao_Custo = dsDadosFilial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                    Numero_Casas_Decimais_Vl_Unitario = dsDadosFilial.Tables(0).Rows(0).Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").ToString

                End If
            End If

            Dim dsDadosEmpresa As New DataSet
            dsDadosEmpresa = Get_Configuracoes_Empresa()
            If dsDadosEmpresa.Tables.Count > 0 Then
                If dsDadosEmpresa.Tables(0).Rows.Count > 0 Then
                    Me.X_Usa_Controle_Lote = dsDadosEmpresa.Tables(0).Rows(0).Item("X_USA_CONTROLE_LOTES").ToString
                    Me.Nr_Tipo_Empresa = dsDadosEmpresa.Tables(0).Rows(0).Item("NR_TIPO_EMPRESA").ToString
                End If
            End If
            ' Regimes 0 and 2 disable the costs button. Any other value, such as 1, leaves it as
            ' the designer set it. If the branch query returned no row, the earlier value of
            ' Nr_Regime_Apuracao_Custo decides.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If

            'Configurações Financeiras
            Dim dsDadosFinanceiro As New DataSet
            dsDadosFinanceiro = Get_Configuracoes_Financeiras()
            If dsDadosFinanceiro.Tables.Count > 0 Then
                If dsDadosFinanceiro.Tables(0).Rows.Count > 0 Then
                    Me.X_Transferencia_Financeira_Devolucao = dsDadosFinanceiro.Tables(0).Rows(0).Item("X_TRANSFERENCIA_FINANCEIRA_AUTOMATICA_DEVOLUCAO_NF").ToString
                    Me.Nr_Metodo_Adiantamento_Devolucao = dsDadosFinanceiro.Tables(0).Rows(0).Item("NR_METODO_ADIANTAMENTO_DEVOLUCAO_NF").ToString
                End If
            End If

            'Configurações do usuário conectado
            Dim dsDadosUsuario As New DataSet
            dsDadosUsuario = Get_Configuracoes_Usuario()
            If dsDadosUsuario.Tables.Count > 0 Then
                If dsDadosUsuario.Tables(0).Rows.Count > 0 Then
                    X_Permite_NF_Sem_Ordem_Compra = dsDadosUsuario.Tables(0).Rows(0).Item("X_PERMITE_NF_COMPRA_SEM_ORDEM_COMPRA").ToString
                    Me.X_Conferencia_Produto = dsDadosUsuario.Tables(0).Rows(0).Item("X_CONFERENCIA_PRODUTOS_NF_ENTRADA").ToString
                    Me.X_Conferencia_TRF = dsDadosUsuario.Tables(0).Rows(0).Item("X_CONFERENCIA_PRODUTOS_NF_ENTRADA_TRF").ToString
                    Me.X_Baixar_Financeira_Devolucao = dsDadosUsuario.Tables(0).Rows(0).Item("X_BAIXAR_FINANCEIRO_DEVOLUCAO").ToString
                End If
            End If

            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações Impostos Retidos."
            System.Windows.Forms.Application.DoEvents()
            ' The flag is only ever set to True here. With no configuration row for the company it
            ' keeps its earlier value.
            If Busca_Count("TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                X_Gerar_CP_Imposto_Retido = True
            End If

            ' Running totals are reset before Novo(0), so the blank record starts with no
            ' carried-over discount or ICMS amount.
            Vl_Desconto_Itens = 0
            Vl_Icms_Nao_Somar_Total_NF = 0

            X_Alterou_Valores = False
            Call Novo(0)

            ' Called after Novo(0). If Novo uses these services, they are still unset at that
            ' point.
            Instancias()
            ' The order button and the liquidation-note field start hidden. Shown makes the
            ' liquidation field visible again when the activity adjustment exists.
            btnExibirOrdensCompra.Hide()
            txt_notaLiquidacao.Visible = False
            labelNotaLiquidacao.Visible = False
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The codigoEmpresa argument is not read. The check depends only on the service that Load
    ''' built for Codigo_Empresa.
    ''' </summary>
    Private Sub AdequarTelaConformeRamoAtividade(codigoEmpresa As Integer)

        If _adequacaoRamoAtividadeServico.ExisteAdequacao() = True Then
            ExibirCamposOrgaoPublico()
            AdicionarOpcaoImpressaoOrgaoPublico()
        End If
    End Sub

    ''' <summary>
    ''' Each call appends a new item to the print drop-down and never removes an earlier one, so
    ''' calling it twice would show two entries.
    ''' </summary>
    Private Sub AdicionarOpcaoImpressaoOrgaoPublico()

        btn_Imprimir_Nota_Liquidacao = New ToolStripMenuItem()
        btn_Imprimir_Nota_Liquidacao.Name = "btn_Imprimir_Nota_Liquidacao"
        btn_Imprimir_Nota_Liquidacao.Size = New System.Drawing.Size(220, 22)
        btn_Imprimir_Nota_Liquidacao.Text = "Imprimir Nota de Liquidação"

        btn_Imprimir.DropDownItems.Add(btn_Imprimir_Nota_Liquidacao)
    End Sub

    Private Sub ExibirCamposOrgaoPublico()

        ' The caller has already checked ExisteAdequacao, so both controls become visible. The
        ' service is queried again for each control.
        labelNotaLiquidacao.Visible = _adequacaoRamoAtividadeServico.ExisteAdequacao()
        txt_notaLiquidacao.Visible = _adequacaoRamoAtividadeServico.ExisteAdequacao()
        ' Focus returns to the record code box after the fields become visible.
        txt_Codigo.Select()
    End Sub

#End Region

#Region "Leave e GotFocus dos Componentes"

    Private Sub txt_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        Call Procedures.ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Fornecedor, 1)
    End Sub

#End Region

#Region "Interagindo com Botões"

    Private Sub txt_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        ' Whatever Letras returns replaces the typed character, so the box receives that value
        ' instead of the raw key.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try
            ' The search key opens the same lookup as the supplier button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Fornecedor_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fornecedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Try
            ' When the box holds txt_DescCampo, validation stops with no lookup and no error.
            If txt_Fornecedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Numeric input goes straight to the database. Any other non-empty text opens the
            ' search form in the Else branch below.
            If IsNumeric(txt_Fornecedor.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                System.Windows.Forms.Application.DoEvents()

                Dim TbFornecedor As New ADODB.Recordset
                Dim Ds_Sql As String
                With TbFornecedor
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The text is matched against both the entity code and the unformatted
                    ' CPF/CNPJ, and only active suppliers count. The branch filter from
                    ' Get_Filtro_Entidade_Filial is appended at the end. For example, typing a
                    ' supplier's unformatted CNPJ digits matches through NR_CPFCNPJ_SEM_FORMATO.
                    Ds_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_FORNECEDORES" & _
                        " WHERE (CD_ENTIDADE = " & txt_Fornecedor.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Fornecedor.Text & "')" & _
                        " AND X_FORNECEDOR = 1" & _
                        " AND X_ATIVO = 1" & Get_Filtro_Entidade_Filial(Me)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFornecedor, Ds_Sql)

                    Ds_Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling validation keeps focus in the box until a valid supplier is
                        ' entered.
                        e.Cancel = True
                    Else
                        ' The box is overwritten with CD_ENTIDADE. A CNPJ typed in is therefore
                        ' replaced by the supplier code, which exibeObsFornecedor later uses as
                        ' its filter.
                        txt_Fornecedor.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Fornecedor.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & _
                            .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & _
                            .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        ' An empty message clears any earlier error icon on the box.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                        Get_Dados_Padrao_Fornecedor()

                        exibeObsFornecedor()
                    End If

                    .Close()
                    TbFornecedor = Nothing
                End With
            Else
                If txt_Fornecedor.Text <> "" Then
                    ' frm_Nome tells the shared entity search which caller to fill in, and the
                    ' search writes the chosen code back into txt_Fornecedor.
                    frm_Nome = Me.Name & "_Fornecedor"

                    Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
                    ' After the search closes, non-numeric text means nothing was chosen, so the
                    ' box and label are cleared and flagged as required. Validation is not
                    ' cancelled in this branch, so focus can still leave. The supplier's notes are
                    ' not shown on this path.
                    If Not IsNumeric(txt_Fornecedor.Text) Then
                        txt_Fornecedor.Text = ""
                        lbl_Fornecedor.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Get_Dados_Padrao_Fornecedor()
                    End If
                Else
                    ' An empty box only clears the label and shows the required-field error. Focus
                    ' is not held.
                    lbl_Fornecedor.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a second query for the entity, using the box text as the CD_ENTIDADE filter, so it must
    ''' be called only after the box holds a numeric supplier code.
    ''' </summary>
    Private Sub exibeObsFornecedor()
        Try
            'Faz select para obter dados da entidade.
            Dim entidade As Mivorio.Empresarial.BD.Tabelas.Entidade = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.BD.Tabelas.Entidade)($"CD_ENTIDADE = {txt_Fornecedor.Text}")
            'Exibe notificação com observação do fornecedor
            Dim obs = entidade.Observacoes
            ' A message box appears only when the supplier has a non-empty note.
            If Not String.IsNullOrEmpty(obs) Then
                MsgBox(obs, MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the Validating handler, this path calls no database check of its own. It trusts the
    ''' code returned by the search form when the text is numeric.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click
        Try

            frm_Nome = Me.Name & "_Fornecedor"
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
            ' Defaults and notes are loaded only when the search returned a numeric code. If the
            ' search was closed without a choice, nothing changes.
            If IsNumeric(txt_Fornecedor.Text) = True Then
                Get_Dados_Padrao_Fornecedor()
                exibeObsFornecedor()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        Call Procedures.ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        ' The key is turned into its integer character code, passed to Numeros, and the returned
        ' code becomes the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            ' The search key opens the carrier lookup, mirroring the supplier box.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf & "Natureza do Evento: " & CStr(System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
