' Sets up a window that settles several titles at once, for either receivables or payables, and
' checks the current account (conta corrente) the settlement goes to. Load runs first: it reads
' company flags and builds the ramo de atividade service from the Ninject kernel. Shown then loads
' user, group, financial and branch settings into form-level fields. It fills the default
' currency, account and history for whichever tab the parent form has selected, decides whether
' current-account access control applies, and only then formats the fields and loads the grid.
' Validating on the account box reads Usa_Controle_Conta_Corrente, which Shown sets, to choose its
' query.
#Region "Imports"

Imports System.Data.OleDb
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.VO
Imports Ninject
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade


#End Region

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

#Region "Frm"

#Region "KeyUp e KeyPress"

    ''' <summary>
    ''' Every key pressed on the form goes to Procedures.Enter_Tab together with the form itself;
    ''' any exception is reported, not raised.
    ''' </summary>
    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_Multipla_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Procedures.Enter_Tab(Me, e)

        Catch Ex As Exception
            ' Each handler reports errors the same way: the message, the running method's name
            ' found through reflection, and the form name.
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Shown"
    ''' <summary>
    ''' The order of steps matters: settings are read into fields first, then the tab-specific
    ''' defaults, access control and branch and financial parameters; Formata_Campos, Habilita_Campo
    ''' and Carregar_Grid run last so they see those values. An exception at any step jumps to the
    ''' Catch and skips every later step, the grid load included.
    ''' </summary>
    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Procedures.Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            'Chamar Configuração Pânel de Parametros
            Procedures.Carrega_Configuracoes_Formulario(Me)

            ' This tab text drives both Select Case blocks below. Only the exact strings "Contas a
            ' Receber" and "Contas a Pagar" match, so any other text leaves the default currency,
            ' account and history boxes empty.
            tab_Principal.SelectedTab.Text = frm_Financeiro_Baixa_Titulos.tab_Titulos.SelectedTab.Text

            frm_Principal.Tag = "0"

            ' Both New DataSets are replaced at once by the objects the Funcoes calls return.
            Dim Dtl_ConfigUsuario As New Data.DataSet
            Dim Dtl_Permissoes_Grupo As New Data.DataSet

            Dtl_ConfigUsuario = Funcoes.Get_Configuracoes_Usuario

            ' The three user flags are set only when a table with at least one row comes back;
            ' otherwise they keep whatever values they already had.
            If Dtl_ConfigUsuario.Tables.Count > 0 Then
                If Dtl_ConfigUsuario.Tables(0).Rows.Count > 0 Then
                    X_Baixa_Remessa = Dtl_ConfigUsuario.Tables(0).Rows(0).Item("X_BAIXA_FINANCEIRO_COM_REMESSA").ToString
                    X_Autoriza_Desconto_Titulo_Vencido = Dtl_ConfigUsuario.Tables(0).Rows(0).Item("X_AUTORIZA_DESCONTO_TITULO_VENCIDO").ToString
                    X_Autoriza_Desconto_Financeiro = Dtl_ConfigUsuario.Tables(0).Rows(0).Item("X_Autoriza_Desconto_Financeiro").ToString
                End If
            End If

            Dtl_Permissoes_Grupo = Funcoes.GetPermissoesGrupo()

            ' Tables(0) is read here without checking Tables.Count first, so a dataset with no
            ' tables raises and the Catch ends Shown at this point.
            If Dtl_Permissoes_Grupo.Tables(0).Rows.Count > 0 Then
                Vl_Maximo_Desconto_Financeiro = Dtl_Permissoes_Grupo.Tables(0).Rows(0).Item("VL_MAXIMO_DESCONTO_FINANCEIRO").ToString
                Pr_Maximo_Desconto = Dtl_Permissoes_Grupo.Tables(0).Rows(0).Item("PR_MAXIMO_DESCONTO_FINANCEIRO").ToString
            Else
                ' When the group has no permission row, the discount limits come from the user's
                ' own row in TBL_USUARIOS. The arguments are caller name, form name, column, table
                ' and WHERE condition.
                Vl_Maximo_Desconto_Financeiro = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
                Pr_Maximo_Desconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            End If

            ' Both branches read the same configuration row; receivables use the *_PADRAO columns
            ' and payables use the matching *_PADRAO_CP columns.
            Select Case tab_Principal.SelectedTab.Text
                Case "Contas a Receber"

                    Dim Dtl_Moeda_Parcela As New Data.DataSet
                    Dtl_Moeda_Parcela = Funcoes.Get_Configuracoes_Financeiras()

                    If (Dtl_Moeda_Parcela.Tables.Count > 0) Then
                        If Dtl_Moeda_Parcela.Tables(0).Rows.Count > 0 Then
                            txt_Moeda.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_MOEDA_PADRAO").ToString
                            lbl_Moeda.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("DS_MOEDA_PADRAO").ToString
                            txt_Conta_Corrente_Baixa.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_CONTA_CORRENTE_PADRAO").ToString
                            lbl_Conta_Corrente_Baixa.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("DS_CONTA_CORRENTE_PADRAO").ToString
                            txt_Historico.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_HISTORICO_PADRAO").ToString
                            lbl_Historico.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("DS_HISTORICO_PADRAO").ToString
                            ' Cod_Conta_Contabil changes only when the stored code is numeric, so
                            ' a blank or text value keeps the previous code.
                            If IsNumeric(Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO").ToString) Then
                                Cod_Conta_Contabil = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO").ToString
                            End If
                            ' X_Exibe_Situacao_Baixa_Titulo is loaded only on the receivables tab;
                            ' the payables branch never sets it.
                            X_Exibe_Situacao_Baixa_Titulo = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("X_EXIBE_SITUACAO_BAIXA_TITULO").ToString
                            X_Exibir_Centro_Custo_Conta_Gerencial_Baixa = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("X_EXIBIR_CENTRO_CUSTO_CONTA_GERENCIAL_BAIXA_MULTIPLA").ToString
                        End If
                    End If

                    ' no financeiro habilita no momento do recebimento
                    lab_DtColetiva.Text = "Data Recebimento"

                ' On payables the advance combo is forced to its first item and disabled, so the
                ' user cannot change it there.
                Case "Contas a Pagar"

                    Dim Dtl_Moeda_Parcela As New Data.DataSet
                    Dtl_Moeda_Parcela = Funcoes.Get_Configuracoes_Financeiras()

                    If (Dtl_Moeda_Parcela.Tables.Count > 0) Then
                        If Dtl_Moeda_Parcela.Tables(0).Rows.Count > 0 Then
                            txt_Moeda.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_MOEDA_PADRAO_CP").ToString
                            lbl_Moeda.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("DS_MOEDA_PADRAO_CP").ToString
                            txt_Conta_Corrente_Baixa.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_CONTA_CORRENTE_PADRAO_CP").ToString
                            lbl_Conta_Corrente_Baixa.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("DS_CONTA_CORRENTE_PADRAO_CP").ToString
                            txt_Historico.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_HISTORICO_PADRAO_CP").ToString
                            lbl_Historico.Text = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("DS_HISTORICO_PADRAO_CP").ToString
                            If IsNumeric(Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO_CP").ToString) Then
                                Cod_Conta_Contabil = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO_CP").ToString
                            End If
                            X_Exibir_Centro_Custo_Conta_Gerencial_Baixa = Dtl_Moeda_Parcela.Tables(0).Rows(0).Item("X_EXIBIR_CENTRO_CUSTO_CONTA_GERENCIAL_BAIXA_MULTIPLA").ToString
                        End If
                    End If

                    'ComboBox
                    cmb_Baixa_Adto_Cliente.SelectedIndex = 0
                    cmb_Baixa_Adto_Cliente.Enabled = False

                    lab_DtColetiva.Text = "Data  Pagamento"
            End Select

            ' DoEvents lets the status bar repaint before the database counts below run.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()
            'usuário

            If IsNumeric(Cod_Grupo_Usuario) Then
                ' A numeric group code sends the check to the group's access table; otherwise the
                ' user's own table is used. The flag becomes 1 when at least one row exists. For
                ' example, group 5 with two allowed accounts gives a count of 2 and a flag of 1,
                ' and Validating then switches to the restricted join queries.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            ' Regime de Apuração Filial
            Dim Dtl_Dados_Filial As New Data.DataSet
            ' The branch supplies the cost regime, which the panel check below uses, and the
            ' advance history code, which is kept only when numeric.
            Dtl_Dados_Filial = Funcoes.Get_Configuracoes_Filial

            If Dtl_Dados_Filial.Tables.Count > 0 Then
                If Dtl_Dados_Filial.Tables(0).Rows.Count > 0 Then
                    Nr_Regime_Apuracao_Custo = Dtl_Dados_Filial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                    If IsNumeric(Dtl_Dados_Filial.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString) Then
                        Cod_Historico_Adto = Dtl_Dados_Filial.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString
                    End If
                End If
            End If
            ' CONFIGURAÇÕES FINANCEIRO 
            Dim Dtl_Parametros_Financeiro As New Data.DataSet
            ' Get_Configuracoes_Financeiras is called again here, whichever tab branch ran above,
            ' to load the interest, fine and behaviour flags.
            Dtl_Parametros_Financeiro = Funcoes.Get_Configuracoes_Financeiras

            If Dtl_Parametros_Financeiro.Tables.Count > 0 Then
                If Dtl_Parametros_Financeiro.Tables(0).Rows.Count > 0 Then
                    Pr_Juro_Padrao = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("PR_JUROS_PADRAO").ToString
                    Pr_Multa_Padrao = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("PR_MULTA_PADRAO").ToString
                    X_Controle_Pagamento = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("X_CONTROLE_AUTORIZACAO_PAGAMENTO").ToString
                    X_Custos_Parcelas = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString
                    X_Alerta_CP_Pendente = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("X_ALERTA_CP_PENDENTE_BAIXAR_CR").ToString
                    X_Alerta_CR_Pendente = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("X_ALERTA_CR_PENDENTE_BAIXAR_CP").ToString
                    X_Gerar_Multa_Separado = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("X_CONTABLIZA_MULTA_SEPARADO_BAIXA").ToString
                    X_Padrao_Baixar_Adiantamento_Baixa_Multipla = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("X_PADRAO_BAIXAR_ADIANTAMENTO_BAIXA_MULTIPLA").ToString
                    X_Solicita_Impressao_Recibo = Dtl_Parametros_Financeiro.Tables(0).Rows(0).Item("X_SOLICITA_IMPRESSAO_RECIBO").ToString
                End If
            End If

            '' VERIRIFCAR SE TEM PARCELAS PENDENTES
            Select Case tab_Principal.SelectedTab.Text
                Case "Contas a Receber"
                    ' On the receivables tab the payment-authorization menu is always disabled.
                    ' The pending-title check passes False here and True on payables, along with
                    ' the entity code from the parent form.
                    mnu_Autorizar_Pagamento.Enabled = False 'cr nao existir autorizar pgto
                    'Verifica se tem CP PEndentes para Baixar
                    If X_Alerta_CP_Pendente Then
                        Get_Titulos_Receber_Pagar_Pendente(frm_Financeiro_Baixa_Titulos.txt_Entidade.Text, Me, False)
                    End If
                Case "Contas a Pagar"
                    'Verifica se vai habilitar botão de autorizar pagamento....
                    If X_Controle_Pagamento Then
                        ' The authorization column appears only when payment-authorization control
                        ' is on; otherwise the menu item is disabled.
                        dgv_Titulos.Columns("X_AUTORIZADO_EXTENSO").Visible = True
                    Else
                        mnu_Autorizar_Pagamento.Enabled = False
                    End If

                    If X_Alerta_CR_Pendente Then
                        Get_Titulos_Receber_Pagar_Pendente(frm_Financeiro_Baixa_Titulos.txt_Entidade.Text, Me, True)
                    End If
            End Select

            ' Formatting and Habilita_Campo(1, Me) run only after every setting above is loaded.
            Formata_Campos()
            Habilita_Campo(1, Me)

            'Desdobrar custos por parcelas / não visivel neste regime 4 
            If X_Exibir_Centro_Custo_Conta_Gerencial_Baixa = True And (Nr_Regime_Apuracao_Custo = 2 OrElse Nr_Regime_Apuracao_Custo = 3) Then
                ' Both panels appear only when the display flag is set and the regime is 2 or 3.
                ' With regime 1 or 4, or with the flag off, both panels stay hidden and the
                ' message box shows every time the form opens.
                pnl_CentrodeCusto.Visible = True
                pnl_ContaGerencial.Visible = True
            Else
                pnl_CentrodeCusto.Visible = False
                pnl_ContaGerencial.Visible = False
                MsgBox("ATENÇÃO" & vbNewLine & "REGIME DE APURAÇÃO DE CUSTOS NÃO PERMITE DESDOBRAR CUSTOS NA BAIXA!", vbInformation, My.Application.Info.Title)
            End If

            ' DATA
            txt_DtRecebimento.Text = CStr(Busca_DataHora_Servidor(1))

            ' Maximizar O FORMULÁRIO
            Me.WindowState = FormWindowState.Maximized
            ' The advance combo is set back to its first item here on both tabs, and then the grid
            ' loads as the last step.
            UtilizaAdiantamentoEntidade = True
            cmb_Baixa_Adto_Cliente.SelectedIndex = 0
            Carregar_Grid()

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Load"

    ''' <summary>
    ''' Runs before Shown. It sets the company-level matrix/filial accounting flag, the filial
    ''' validation flag, the database context and the service, which is built from that context and
    ''' the company code.
    ''' </summary>
    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
            Application.DoEvents()

            ' The company row is found by Codigo_Empresa; the result lands in a form-level field.
            X_Usa_Conta_CTB_Matriz_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")

            ' The value is read as a Boolean, with False passed for both extra arguments.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            ' The BancoContexto comes from the shared IoC kernel, and the same context instance is
            ' passed to the service built next.
            _contextoIoC = Mivorio.Empresarial.Negocios.IoC.Kernel.[Get](Of Mivorio.Empresarial.BD.BancoContexto)()
            _adequacaoRamoAtividadeServico = New AdequacaoRamoAtividadeServico(_contextoIoC, Codigo_Empresa)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#End Region

#Region "Buttons"
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sendo tecla S - Sair envia ESC ao Fechar o Formulario
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "NavegaBarra"

    ''' <summary>
    ''' The focus handlers pass the hint text with mode 0 on entry and mode 1 on exit.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Baixa.GotFocus
        ComFocus(Me, txt_Conta_Corrente_Baixa, "Código da Conta Corrente para Baixa.", 0)

    End Sub
    Private Sub txt_Conta_Corrente_Baixa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Baixa.LostFocus
        SemFocus(Me, txt_Conta_Corrente_Baixa, 1)
    End Sub
    Private Sub txt_Conta_Corrente_Baixa_Baixa_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Conta_Corrente_Baixa.KeyDown
        Try
            ' The configured search key opens the same lookup as the search button beside the box.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Corrente_Baixa_Click(sender, e)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Conta_Corrente_Baixa_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Conta_Corrente_Baixa.KeyPress
        ' Faz Tratamento para aceitar apenas Numeros no Campo.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' There are three paths: an empty box, a numeric code checked against the database, and
    ''' non-numeric text that opens the lookup form.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Baixa.Validating
        Try

            ' **Campo Conta Corrente **
            If txt_Conta_Corrente_Baixa.Text = "" Then
                ' An empty box shows the required-field error and clears the label, but leaves
                ' e.Cancel false, so focus can still leave the box.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Código do Conta Corrente de Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Corrente_Baixa.Text = ""

            Else

                ' Validation is skipped when the box holds Variaveis.txt_DescCampo and
                ' X_Modelo_Baixa_Titulo is False.
                If txt_Conta_Corrente_Baixa.Text = Variaveis.txt_DescCampo And X_Modelo_Baixa_Titulo = False Then
                    Exit Sub
                End If

                If IsNumeric(txt_Conta_Corrente_Baixa.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Baixa."
                    Application.DoEvents()

                    Dim Rst_Conta_Corrente_Baixa As New ADODB.Recordset ' objeto que conterá o resultado da consulta.
                    Dim Cmd_Texto_Baixa As String = ""

                    With Rst_Conta_Corrente_Baixa
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' With user code 0, or with access control off, the plain view is queried
                        ' by code, filial and empresa. With control on, the query joins the group
                        ' or user access table and also excludes accounts marked as adiantamento.
                        If Codigo_Usuario <> 0 Then

                            If Usa_Controle_Conta_Corrente = 0 Then
                                Cmd_Texto_Baixa = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                            Else
                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    Cmd_Texto_Baixa = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                             "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                             "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND " & _
                                                                                     "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") AND " & _
                                                                                     "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_CONTA_ADIANTAMENTO_CLIENTE = 0) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_CONTA_ADIANTAMENTO = 0)"
                                Else
                                    Cmd_Texto_Baixa = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                                      "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                                      "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND " & _
                                                                                      "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") AND " & _
                                                                                      "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_CONTA_ADIANTAMENTO_CLIENTE = 0) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_CONTA_ADIANTAMENTO = 0)"
                                End If

                            End If

                        Else
                            Cmd_Texto_Baixa = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                        End If

                        ' The extra condition is appended after whichever WHERE was built above,
                        ' so it adds an AND to it.
                        If X_Permitir_Baixar_Adto = False Then
                            Cmd_Texto_Baixa = Cmd_Texto_Baixa & " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 0)"
                        End If


                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Conta_Corrente_Baixa, Cmd_Texto_Baixa)
                        Cmd_Texto_Baixa = String.Empty

                        ' No row means the code is unknown or not allowed for this user or group;
                        ' e.Cancel keeps focus in the box. For example, typing 12 when the access
                        ' table lists only 7 returns zero rows.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Conta_Corrente_Baixa.Text = .Fields("DS_CONTA_CORRENTE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "", ErrorIconAlignment.MiddleLeft)

                            ' The recordset is closed so the same object can be reopened with the
                            ' second query.
                            If .State = 1 Then .Close()

                            ' This lookup filters only by account code, without filial or empresa.
                            ' When it finds a row, the label reads "<description> -
                            ' <CD_CONTA_CTB>: <DS_CONTA>".
                            Cmd_Texto_Baixa = "SELECT CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Conta_Corrente_Baixa, Cmd_Texto_Baixa)
                            Cmd_Texto_Baixa = String.Empty
                            If .RecordCount > 0 Then
                                lbl_Conta_Corrente_Baixa.Text = lbl_Conta_Corrente_Baixa.Text & " - " & .Fields("CD_CONTA_CTB").Value
                                lbl_Conta_Corrente_Baixa.Text = lbl_Conta_Corrente_Baixa.Text & ": " & .Fields("DS_CONTA").Value
                            End If

                        End If

                        ' Closes the recordset on both the found and not-found paths, then
                        ' releases the reference.
                        .Close()
                        Rst_Conta_Corrente_Baixa = Nothing
                    End With

                Else

                    ' Non-numeric text opens the account lookup form, with frm_Nome set to this
                    ' form's name first. If the box is still not numeric after the lookup closes,
                    ' the box, label and error are cleared.
                    If txt_Conta_Corrente_Baixa.Text <> "" Then
                        frm_Nome = Me.Name
                        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

                        If IsNumeric(txt_Conta_Corrente_Baixa.Text) = False Then
                            txt_Conta_Corrente_Baixa.Text = ""
                            lbl_Conta_Corrente_Baixa.Text = ""
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        lbl_Conta_Corrente_Baixa.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Código da Conta Corrente de Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                    End If

                End If

            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Conta_Corrente_Baixa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Conta_Corrente_Baixa.Click

        Try
            ' frm_Nome is set before the lookup opens, the same order the Validating handler uses.
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        ' The history box uses the same focus hint pattern as the account box, with mode 0 on
        ' entry and mode 1 on exit.
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub
    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub
#End Region

End Class
