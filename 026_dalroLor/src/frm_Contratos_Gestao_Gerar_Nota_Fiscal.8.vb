' Code-behind for the form that builds invoices from contracts: it prepares the form on load,
' answers shortcut keys, looks up the entity and filters typed keys, and checks totals before
' grouping. Load reads the billing settings row into module flags and text boxes, creates the
' repositories and services the form keeps, and fills the issue date and period from the server
' clock. ValidarValoresTotais reads the rows of dgv_Contratos marked in X_GERAR and may set
' _utilizarDescontoBonificacaoServicosFixos for later steps. The entity box either queries
' TBL_ENTIDADES directly or opens the entity search form, then calls Get_Dados_Padrao_Cliente.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Utilitarios
Imports System.ComponentModel
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamentos
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.DocumentosEletronicos
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Entities
Imports Ninject

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the checked rows leave a positive net value and the user confirms the
    ''' grouping. Contract discounts always count toward the total. Fixed-service discounts count
    ''' only if the user accepts them, and accepting also sets
    ''' _utilizarDescontoBonificacaoServicosFixos to True; this method never sets it back to False.
    ''' </summary>
    Private Function ValidarValoresTotais() As Boolean
        Dim total As Double = 0
        Dim totalDesconto As Double = 0
        Dim totalDescontoFixo As Double = 0
        Dim totalDescontoFixoContrato As Double = 0

        ' Distinct makes each checked contract count once, so two checked rows of contract 10
        ' still make only one call to RetornarTotalDescontoContratos for it.
        For Each codigoContrato As Integer In Me.dgv_Contratos.Rows _
            .Cast(Of DataGridViewRow)() _
            .Where(Function(Linha) CBool(Linha.Cells("X_GERAR").Value)) _
            .Select(Function(Linha) Funcoes.IntegerValue(Linha.Cells("CD_CONTRATO"), 0)).Distinct()

            totalDesconto = Me.RetornarTotalDescontoContratos(codigoContrato)
            ' Reset for each contract, so the fixed discounts of one contract are not carried into
            ' the next one.
            totalDescontoFixoContrato = 0
            ' Walks every row of the current contract, whether or not X_GERAR is checked. There is
            ' no Distinct here, so each row adds its own RetornarTotalDescontoServicoFixo result,
            ' even when rows repeat a CD_VALOR_FIXO.
            For Each codigoContratoVariavel As Integer In Me.dgv_Contratos.Rows _
                .Cast(Of DataGridViewRow)() _
                .Where(Function(Linha) Linha.Cells("CD_CONTRATO").Value = codigoContrato) _
                .Select(Function(Linha) Funcoes.IntegerValue(Linha.Cells("CD_VALOR_FIXO"), 0))

                totalDescontoFixoContrato += Me.RetornarTotalDescontoServicoFixo(codigoContrato, codigoContratoVariavel)
            Next
            total += totalDesconto
            totalDescontoFixo += totalDescontoFixoContrato
        Next

        ' The question appears only when there are fixed discounts. DefaultButton2 makes No the
        ' default, so pressing Enter leaves them out of the total.
        If totalDescontoFixo > 0 Then
            If MsgBox(String.Format("Serviços com descontos, deseja utilizar?{0}{1}" & _
                "Desconto/Bonificação dos Serviços {2}{3}", vbCrLf, vbCrLf, Format(totalDescontoFixo, "Standard"), vbCrLf), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                total += totalDescontoFixo
                _utilizarDescontoBonificacaoServicosFixos = True
            End If
        End If

        ' Gross value is the VL_TOTAL sum of every checked row, not one value per contract; the
        ' Select is an identity step.
        Dim valorTotal As Double = Me.dgv_Contratos.Rows _
            .Cast(Of DataGridViewRow)() _
            .Select(Function(Linha) Linha) _
            .Where(Function(Linha) CBool(Linha.Cells("X_GERAR").Value)) _
            .Sum(Function(Linha) Funcoes.DoubleValue(Linha.Cells("VL_TOTAL"), 0))

        ' The net value must be strictly positive. For example, 1000.00 gross with 1000.00 of
        ' discounts gives 0 and is refused, while 999.99 of discounts leaves 0.01 and goes on to
        ' the confirmation.
        If valorTotal - total <= 0 Then
            MsgBox(String.Format("Valor Total Desconto/Bonificação {0} maior que o Valor Total da Nota Fiscal: {1}", Format(total, "Standard"), Format(valorTotal, "Standard")), MsgBoxStyle.Exclamation, "Verifique!")
            Return False
        End If

        ' The confirmation lists gross, discount and net, using the same "Standard" number format
        ' as the warnings above.
        Dim mensagem As New Text.StringBuilder
        mensagem.Append(String.Format("Confirma Agrupamento?{0}", vbCrLf))
        mensagem.Append(String.Format("Valor Total                       {0}{1}", Format(valorTotal, "Standard"), vbCrLf))
        mensagem.Append(String.Format("Desconto/Bonificação {0}{1}", Format(total, "Standard"), vbCrLf))
        mensagem.Append(String.Format("Valor Líquido                       {0}", Format(valorTotal - total, "Standard")))

        Return MsgBox(mensagem.ToString(), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' Each shortcut acts only when Shift is not held. The table-information key exits right away,
    ''' while search and close do not return, so a later check still runs after them.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Gerar_Nota_Fiscal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            '--------------------------------------------------------------------------------------
            '| ROTINA PARA CHAMAR A PESQUISA                                                      |
            '--------------------------------------------------------------------------------------
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Carrega_Grid(True, "")
            End If
            '--------------------------------------------------------------------------------------

            '----------------------------------------------------------------------------------------
            '| ROTINA PARA CHAMADA DE INFORMAÇÕES DA TABELA                                         |
            '----------------------------------------------------------------------------------------
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "")
                Exit Sub
            End If
            '-------------------------------------------------------------------------------------

            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                'Ambiente Net
                Me.Close()
            End If
        Catch Excecao As Exception
            ' Every handler in this form sends its exception message and its own method name to
            ' Trata_Erros instead of letting the error escape the event.
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Gerar_Nota_Fiscal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press typed on the form is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: tab order, permissions and screen settings come first, then the billing
    ''' settings row, then the repositories and services. Filial and dates come last. An exception
    ''' at any step jumps to the Catch, and nothing after it runs.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Gerar_Nota_Fiscal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TabOrderManager As New TabOrderManager(Me)
        Try
            Call Type_Cast(Me)
            Dim scheme As TabOrderManager.TabScheme = TabOrderManager.TabScheme.DownFirst
            TabOrderManager.SetTabOrder(scheme)

            Linha_Atual = 999
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)

            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Empresa()
            Call Carrega_Configuracoes_Usuario()
            ' Setting SelectedIndex to 0 needs the combo to hold at least one item, or it throws
            ' and the rest of Load is skipped.
            cmb_Metodo_Agrupamento.SelectedIndex = 0

            Ds_Configuracao_NF = Get_Configuracoes_Faturamento()
            ' Only the first row of the first table is read. If the dataset is empty, the text
            ' boxes and X_ flags keep the values they already had.
            If Ds_Configuracao_NF.Tables.Count > 0 AndAlso Ds_Configuracao_NF.Tables(0).Rows.Count > 0 Then
                txt_CME.Text = CStr(Ds_Configuracao_NF.Tables(0).Rows(0).Item("CD_CME_PADRAO_CONTRATO").ToString)
                lbl_CME.Text = CStr(Ds_Configuracao_NF.Tables(0).Rows(0).Item("DS_CME_PADRAO_CONTRATO").ToString)
                txt_SerieNF.Text = CStr(Ds_Configuracao_NF.Tables(0).Rows(0).Item("CD_SERIE_PADRAO_CONTRATO").ToString)
                lbl_SerieNF.Text = CStr(Ds_Configuracao_NF.Tables(0).Rows(0).Item("DS_SERIE_PADRAO_CONTRATO").ToString)
                ' Each flag is read through ToString and CBool, so the column must hold text CBool
                ' accepts, such as "True" or a number. An empty value makes CBool throw, which
                ' ends Load through the Catch.
                X_Exportar_OBS_Contrato = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_EXPORTAR_OBS_CONTRATO").ToString)
                X_Filtrar_Dt_Login_Vl_Variavel_Contrato = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_FILTRAR_DT_LOGIN_VL_VARIAVEL_CONTRATO").ToString)
                X_Filtrar_Dt_Login_Vl_Fixo_Contrato = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_FILTRAR_DT_LOGIN_VL_FIXO_CONTRATO").ToString)
                X_Validar_Dt_Servidor_Validade_Contrato = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_VALIDAR_DT_SERVIDOR_VALIDADE_CONTRATO").ToString)
                X_Obs_Contrato_Vinculado = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_OBSERVACAO_ITEM_CONTRATO_VINCULADO").ToString)
                X_Obs_Valor_Fixo = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_EXPORTAR_OBS_VALOR_FIXO_CONTRATO_NF").ToString)
                X_Obs_Valor_Variavel = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_EXPORTAR_OBS_VALOR_VARIAVEL_CONTRATO_NF").ToString)
                X_Filtrar_Data_Inicial_Cabecalho_Contrato = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_FILTRAR_DATA_INICIAL_CONTRATO").ToString)
                X_Reprocessar_IRRF_NF = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_REPROCESSAR_IRRF_NF").ToString)
                X_Buscar_Notas_QTD_Vinculado_Contrato = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_BUSCAR_NOTAS_QTD_VINCULADO_CONTRATO").ToString)
                X_Atualiza_Contrato_de_Acordo_com_indice = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_ATUALIZA_CONTRATO_DE_ACORDO_COM_INDICE").ToString)
                X_Servico_Sem_Faturamento_Mes = CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_SERVICO_SEM_FATURAMENTO_MES").ToString)
                ' This setting can only check X_Natureza_Estoque_Servico; a false value leaves the
                ' box as it was.
                If CBool(Ds_Configuracao_NF.Tables(0).Rows(0).Item("X_CME_SERVICO_CONTRATO").ToString) Then
                    X_Natureza_Estoque_Servico.Checked = True
                End If
            End If

            _configuracoesFaturamento = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            _financeiroRepositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _faturamentoRepositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            ' _contexto and the context given to FaturamentoServicoBusca come from two separate
            ' Kernel.Get calls, while ReformaTributariaServico receives _contexto itself.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _faturamentoServicoBusca = New FaturamentoServicoBusca(IoC.Kernel.Get(Of BancoContexto)())
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)

            Dim consulta As String = "SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA"
            ' False is passed as the fallback for retornarValorConsulta when it reads
            ' X_VALIDAR_CLIENTES_FILIAL.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)(consulta, False, False)

            ' The contract context menu is attached only when the linked-contract observation
            ' setting is on; otherwise the grid has no menu from here.
            If X_Obs_Contrato_Vinculado = True Then
                dgv_Contratos.ContextMenuStrip = Menu_Contrato
            End If

            ' The warning is shown on every load while this setting is on.
            If X_Validar_Dt_Servidor_Validade_Contrato Then
                MsgBox("CONTRATOS / VALORES FIXOS OU VARIÁVEIS NÃO SERÃO EXIBIDOS SE A DATA FINAL FOR SUPERIOR A DATA ATUAL!", MsgBoxStyle.Critical, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Buscando dados da Filial."
            txt_Filial.Text = CStr(Variaveis.Codigo_Filial)
            Call CarregaFilial()

            ' DoEvents lets the status bar redraw before the server date calls, which can block.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()
            ' The server date is fetched again for each field. The period uses "MM/yyyy", a
            ' two-digit month and a four-digit year, and the month and year boxes get plain
            ' numbers.
            txt_DtEmissao.Text = CStr(Busca_DataHora_Servidor(1))
            txt_DtCompetencia.Text = Format(Busca_DataHora_Servidor(1), "MM/yyyy")
            txt_Mes.Text = CStr(Month(Busca_DataHora_Servidor(1)))
            txtAnoSemFaturamento.Text = CStr(Year(Busca_DataHora_Servidor(1)))
            ' When months without billing are off, the month and year boxes and their labels are
            ' hidden and any error icon on txt_Mes is cleared. When it is on, only txt_Mes and
            ' Label10 are made visible, and the year box and Label14 keep their designer
            ' visibility.
            If Not X_Servico_Sem_Faturamento_Mes Then
                txt_Mes.Visible = False
                txtAnoSemFaturamento.Visible = False
                Label10.Visible = False
                Label14.Visible = False
                Provider_Erro(frm_Principal.ErrorProvider, txt_Mes, "", ErrorIconAlignment.MiddleLeft)
            Else
                txt_Mes.Visible = True
                Label10.Visible = True
                txt_Mes.Text = CStr(Month(Busca_DataHora_Servidor(1)))
            End If

            ' Index 1 is the default choice here, so the combo needs at least two items.
            cbxVencimentoFixoVariavel.SelectedIndex = 1

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            '--------------------------------------------------------------------------------------
            '| ROTINA PARA CHAMAR A PESQUISA                                                      |
            '--------------------------------------------------------------------------------------
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
            '--------------------------------------------------------------------------------------
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Four paths: the placeholder text exits at once; a numeric value is looked up in the
    ''' database; other non-empty text opens the search form; empty text clears the label and error.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                ' Only active entities match, and the typed value may be the entity code or the
                ' document number as returned by LIMPAR_CNPJ_ALFANUMERICO. The numeric check above
                ' is what lets the text go straight into the condition.
                Dim Condicao_e As String = "(X_ATIVO = 1) AND (CD_ENTIDADE = " & txt_Entidade.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Entidade.Text & "')"
                Dim Rst_Tabela As New ADODB.Recordset
                Dim Sql As String = ""

                With Rst_Tabela
                    Try
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is set so that ADO reports a real RecordCount after the
                    ' open, which the zero check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    'SQL
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE " & Condicao_e

                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Tabela, Sql)

                    Sql = String.Empty

                    ' No match puts an error on the box and cancels validation, so focus stays in
                    ' it. When more than one row matches, the first row's description is shown.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                        Get_Dados_Padrao_Cliente()
                    End If

                    Finally
                        ' The Finally closes the recordset even when the open or the field reads
                        ' throw, before the outer Catch reports the error.
                        Call Fechar_Recordset(Rst_Tabela)
                    End Try
                    Rst_Tabela = Nothing
                End With
            Else
                If txt_Entidade.Text <> "" Then
                    'Ambiente Net
                    Variaveis.frm_Nome = Me.Name
                    ' Variaveis.frm_Nome is set first, before the search form opens. Once it
                    ' returns, the box is checked again, and text that is still not numeric clears
                    ' the code and label and shows that the client code is required.
                    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    If IsNumeric(txt_Entidade.Text) = False Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Get_Dados_Padrao_Cliente()
                    End If
                Else
                    lbl_Entidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            'Ambiente Net
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            ' Get_Dados_Padrao_Cliente is called whenever the search returns, whatever the box
            ' then holds.
            Get_Dados_Padrao_Cliente()

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Servico.GotFocus
        ' The last argument here is 0, where the entity box passes 1 to ComFocus.
        Call ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub

    Private Sub txt_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Servico.LostFocus
        Call SemFocus(Me, txt_Servico, 1)
    End Sub

    Private Sub txt_Servico_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            '--------------------------------------------------------------------------------------
            '| ROTINA PARA CHAMAR A PESQUISA                                                      |
            '--------------------------------------------------------------------------------------
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key in the service box runs btn_Produto_Click, not an entity search.
                Call btn_Produto_Click(sender, e)
            End If
            '--------------------------------------------------
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        ' The key is turned into its character code, passed through NumerosP, and the result is
        ' turned back into the character the box receives.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
