' Shows a customer's financial history and available credit. On load it reads the default interest
' and penalty rates from the financial configuration and uses them to show or hide the receivables
' grid's interest and penalty columns. On show it copies the entity code and description from
' whichever form opened it, based on Frm_Chamou. Entering an entity by typing, by lookup key, by
' the lookup button or by validation recomputes available credit as the limit minus open
' receivables and cheques. The status check boxes reload Contas_AReceber, Contas_APagar or
' Transferencias depending on the selected tab's caption, and a double-clicked grid row stores its
' code in Codigo_Pesquisado and opens the matching maintenance form.
Imports System.ComponentModel
Imports calviFen.IntegracaoContabil.Mapeamento.Modelos
Imports Mivorio.Empresarial.UI.Dados
Imports ADODB
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before the Shown handler. X_Abrir_Pesquisa, read here, is only acted on later in Shown,
    ''' so this order matters.
    ''' </summary>
    Private Sub frm_Clientes_Historicos_Financeiros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            '--> Verifica Configuração do Sistema
            Procedures.Dicas_BarraMenu(Me, nav_Bar)

            Alinha_Header()

            Call Carrega_Imagens()

            '--> Carrega as Configurações dos Formulários.
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            ' The new DataSet is replaced at once by the returned one. If the result has no table
            ' or no row, the three shared values keep whatever they held before this handler ran.
            Dim dsConfigFinanceiro As New DataSet
            dsConfigFinanceiro = Funcoes.Get_Configuracoes_Financeiras

            If dsConfigFinanceiro.Tables.Count > 0 Then
                If dsConfigFinanceiro.Tables(0).Rows.Count > 0 Then
                    Pr_Juro_Padrao = dsConfigFinanceiro.Tables(0).Rows(0).Item("PR_JUROS_PADRAO").ToString
                    Pr_Multa_Padrao = dsConfigFinanceiro.Tables(0).Rows(0).Item("PR_MULTA_PADRAO").ToString
                    ' The text is tested as a Boolean in the Shown handler, so it must be a value
                    ' VB can convert to Boolean. Otherwise that conversion throws and lands in the
                    ' Catch there.
                    X_Abrir_Pesquisa = (dsConfigFinanceiro.Tables(0).Rows(0).Item("X_PESQUISAR_DADOS_HISTORICO_CLIENTES").ToString)
                End If
            End If


            ' Empty or non-numeric rates fall back to 0, so the CDbl calls below cannot throw. A
            ' DBNull column becomes an empty string through ToString, and that also ends up here
            ' as 0.
            If Not IsNumeric(Pr_Juro_Padrao) Then
                Pr_Juro_Padrao = 0
            End If

            If Not IsNumeric(Pr_Multa_Padrao) Then
                Pr_Multa_Padrao = 0
            End If

            ' Each column is visible only for a positive rate. For example, Pr_Juro_Padrao "2"
            ' shows VL_JUROS_MENSAL, while "0" or a negative value hides it.
            If CDbl(Pr_Juro_Padrao) > 0 Then
                dgv_Contas_AReceber.Columns.Item("VL_JUROS_MENSAL").Visible = True

            Else
                dgv_Contas_AReceber.Columns.Item("VL_JUROS_MENSAL").Visible = False
            End If

            If CDbl(Pr_Multa_Padrao) > 0 Then
                dgv_Contas_AReceber.Columns.Item("VL_MULTA_MENSAL").Visible = True
            Else
                dgv_Contas_AReceber.Columns.Item("VL_MULTA_MENSAL").Visible = False
            End If

            ' VL_SALDO_JUROS is shown when either rate is positive: juros 0 and multa 2 shows it.
            ' If neither test above passed, both rates are at most 0, so the ElseIf always matches
            ' and hides the column.
            If CDbl(Pr_Juro_Padrao) > 0 Or CDbl(Pr_Multa_Padrao) > 0 Then
                dgv_Contas_AReceber.Columns.Item("VL_SALDO_JUROS").Visible = True
            ElseIf CDbl(Pr_Juro_Padrao) <= 0 Or CDbl(Pr_Multa_Padrao) <= 0 Then
                dgv_Contas_AReceber.Columns.Item("VL_SALDO_JUROS").Visible = False
            End If

            ' The budget-type panel starts hidden and disabled.
            Call MostrarTipoOrcamento(False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Visibility and enabled state change together, so a hidden panel never accepts input. The
    ''' caption is reset on every call whatever the value of mostrar.
    ''' </summary>
    Private Sub MostrarTipoOrcamento(ByVal mostrar As Boolean)
        pnlTipoOrcamento.Visible = mostrar
        pnlTipoOrcamento.Enabled = mostrar
        lblDescricaoValorOrcamentos.Visible = mostrar
        lblDescricaoValorOrcamentos.Text = "Vl. Orçamentos"
        lblValorOrcamentos.Visible = mostrar
    End Sub

    ''' <summary>
    ''' Fires after Load. It re-applies the form configuration and then fills the entity from the
    ''' calling form.
    ''' </summary>
    Private Sub frm_Clientes_Historicos_Financeiros_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            ' Each case reads the code and description from the caller's current grid row, or from
            ' its fields for frm_Clientes. An unmatched caller leaves txt_Entidade as it was. If
            ' the caller's grid has no current row, the access throws and the Catch skips the rest
            ' of this handler.
            Select Case Frm_Chamou
                Case "frm_Clientes"
                    ' For frm_Clientes the description is built as "name - city" from that form's
                    ' own controls, not from a grid row.
                    Me.txt_Entidade.Text = frm_Clientes.lbl_Cod.Text
                    Me.lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text & " - " & frm_Clientes.lbl_Cidade.Text

                Case "frm_Busca_Pedidos_Pendentes"
                    Me.txt_Entidade.Text = frm_Busca_Pedidos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value
                    Me.lbl_Entidade.Text = frm_Busca_Pedidos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value

                Case "frm_Busca_Orcamentos_Pendentes"
                    Me.txt_Entidade.Text = frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                    Me.lbl_Entidade.Text = frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value

                Case "frm_Busca_Requisicao_Pendentes"
                    Me.txt_Entidade.Text = frm_Busca_Requisicao_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                    Me.lbl_Entidade.Text = frm_Busca_Requisicao_Pendentes.dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value

                Case "frm_Financeiro_Boletos_Arquivo_Remessa"
                    Me.txt_Entidade.Text = frm_Financeiro_Boletos_Arquivo_Remessa.dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value
                    Me.lbl_Entidade.Text = frm_Financeiro_Boletos_Arquivo_Remessa.dgv_Titulos.CurrentRow.Cells("DS_ENTIDADE").Value

                Case "frm_Busca_Ordem_Servico_Pendentes"
                    Me.txt_Entidade.Text = frm_Busca_Ordem_Servico_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value
                    Me.lbl_Entidade.Text = frm_Busca_Ordem_Servico_Pendentes.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value

            End Select

            ' Must come after the entity code is set, because the credit lookup reads
            ' txt_Entidade.Text.
            Call BuscarLimiteSaldoCreditoCliente()

            Me.txt_Filial.Text = Codigo_Filial

            ' The branch code is concatenated unquoted into the WHERE text, so the lookup runs
            ' only for a numeric code.
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Filial."
                ' DoEvents lets the status bar repaint before the blocking database lookup.
                System.Windows.Forms.Application.DoEvents()
                Me.lbl_Filial.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            Me.Label1.Visible = False
            Me.lbl_VlBaixado.Visible = False
            Call Formata_Campos()
            ' When the configuration asks for it, the configured search key is simulated so the
            ' history loads as if the user had pressed it.
            If X_Abrir_Pesquisa Then
                SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Available credit = limit − (open receivables + cheque balance). Example: limit 5000,
    ''' receivables 1200, cheques 300 gives 3500. Balances are read only when the limit is positive,
    ''' so with no analysis row or a zero limit both boxes show 0. The Double result is converted to
    ''' text implicitly when assigned.
    ''' </summary>
    Private Sub BuscarLimiteSaldoCreditoCliente()
        Dim pVlLimite As String = "0"
        Dim pVlSaldoReceber As String = "0"
        Dim pVlSaldoCheques As String = "0"

        Dim dsLimiteSaldo As New DataSet
        dsLimiteSaldo = Funcoes.Get_Saldo_Limite_Credito(txt_Entidade.Text, "0")

        If dsLimiteSaldo.Tables.Count > 0 Then
            ' Tables are looked up by name once any table exists. A missing name yields Nothing,
            ' and the .Rows access throws. This method has no Try of its own, so the error
            ' surfaces in the caller's Catch.
            If dsLimiteSaldo.Tables("TBL_ANALISE_CREDITO").Rows.Count > 0 Then
                pVlLimite = dsLimiteSaldo.Tables("TBL_ANALISE_CREDITO").Rows(0).Item("VL_LIMITE").ToString
                If Not IsNumeric(pVlLimite) Then pVlLimite = "0"
            End If
            ' Only the first row of each balance table is used. Non-numeric values fall back to
            ' "0" so the subtraction below cannot throw.
            If CDbl(pVlLimite) > 0 Then
                If dsLimiteSaldo.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows.Count > 0 Then
                    pVlSaldoReceber = dsLimiteSaldo.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows(0).Item("VL_SALDO").ToString
                    If Not IsNumeric(pVlSaldoReceber) Then pVlSaldoReceber = "0"
                End If
                If dsLimiteSaldo.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows.Count > 0 Then
                    pVlSaldoCheques = dsLimiteSaldo.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows(0).Item("VL_SALDO").ToString
                    If Not IsNumeric(pVlSaldoCheques) Then pVlSaldoCheques = "0"
                End If
            End If
        End If

        ed_VlLimite_Credito.Text = pVlLimite
        ed_VlSaldo_Limite_Credito.Text = (CDbl(pVlLimite)) - (CDbl(pVlSaldoReceber) + CDbl(pVlSaldoCheques))

        ' The dataset is cleared and released once the two boxes are filled.
        dsLimiteSaldo.Clear()
        dsLimiteSaldo = Nothing

    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' Shows the field hint while the box has focus; SemFocus in LostFocus undoes it.
        Call Procedures.ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call Procedures.SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' The typed character is replaced by the code Funcoes.NumerosP returns for it, so that
        ' function decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Only the key configured in Cd_Campo_Pesq opens the entity search, which behaves
            ' exactly like clicking btn_Entidade.
            If Not e.KeyCode = Cd_Campo_Pesq Then
                Exit Sub
            End If

            Call btn_Entidade_Click(sender, e)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' When the box holds the same text as txt_DescCampo, no lookup or error marking
            ' happens.
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim Var_Aux_Str As String = String.Empty

            ' Empty or non-numeric text clears the description and error marker without
            ' cancelling, so focus may leave the box.
            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                System.Windows.Forms.Application.DoEvents()

                Dim RsMovimento As New Recordset
                Dim sSqlMovimento As String

                With RsMovimento
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is needed for RecordCount below to report the real row
                    ' count; ADO returns -1 for a server-side forward-only cursor.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The filter starts with the entity code. For a salesperson user, the text
                    ' from Verifica_Vendedores_Entidade is appended directly, so it has to carry
                    ' its own leading connector.
                    Var_Aux_Str = "(CD_ENTIDADE = " & txt_Entidade.Text & ") "

                    If Codigo_Usuario_Vendedor > 0 Then
                        Var_Aux_Str = Var_Aux_Str & Funcoes.Verifica_Vendedores_Entidade()
                    End If

                    sSqlMovimento = "SELECT  dbo.TBL_ENTIDADES.CD_ENTIDADE, " &
                                           "         dbo.TBL_ENTIDADES.DS_ENTIDADE, " &
                                           "         dbo.TBL_ENDERECO_CIDADES.DS_UF, " &
                                           "         dbo.TBL_ENDERECO_CIDADES.DS_CIDADE " &
                                    "FROM dbo.TBL_ENTIDADES  " &
                                    "INNER JOIN dbo.TBL_ENDERECO_CIDADES  " &
                                    "ON dbo.TBL_ENTIDADES.CD_CIDADE = dbo.TBL_ENDERECO_CIDADES.CD_CIDADE  " &
                                    "WHERE " & Var_Aux_Str

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsMovimento, sSqlMovimento)
                    sSqlMovimento = String.Empty

                    ' An unknown code marks the box with an error and sets e.Cancel, which keeps
                    ' focus in the box until a valid or non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description is shown as "name - city/UF", unlike the "name - city"
                        ' form used for frm_Clientes in Shown.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value & " - " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

                        ' Repeats the calculation in BuscarLimiteSaldoCreditoCliente inline, as
                        ' btn_Entidade_Click also does. The three copies must be changed together
                        ' if the formula changes.
                        Dim pVlLimite As String = "0"
                        Dim pVlSaldoReceber As String = "0"
                        Dim pVlSaldoCheques As String = "0"

                        Dim dsLimiteSaldo As New DataSet
                        dsLimiteSaldo = Funcoes.Get_Saldo_Limite_Credito(txt_Entidade.Text, "0")

                        If dsLimiteSaldo.Tables.Count > 0 Then
                            If dsLimiteSaldo.Tables("TBL_ANALISE_CREDITO").Rows.Count > 0 Then
                                pVlLimite = dsLimiteSaldo.Tables("TBL_ANALISE_CREDITO").Rows(0).Item("VL_LIMITE").ToString
                                If Not IsNumeric(pVlLimite) Then pVlLimite = "0"
                            End If
                            If CDbl(pVlLimite) > 0 Then
                                If dsLimiteSaldo.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows.Count > 0 Then
                                    pVlSaldoReceber = dsLimiteSaldo.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows(0).Item("VL_SALDO").ToString
                                    If Not IsNumeric(pVlSaldoReceber) Then pVlSaldoReceber = "0"
                                End If
                                If dsLimiteSaldo.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows.Count > 0 Then
                                    pVlSaldoCheques = dsLimiteSaldo.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows(0).Item("VL_SALDO").ToString
                                    If Not IsNumeric(pVlSaldoCheques) Then pVlSaldoCheques = "0"
                                End If
                            End If
                        End If

                        ed_VlLimite_Credito.Text = pVlLimite
                        ed_VlSaldo_Limite_Credito.Text = (CDbl(pVlLimite)) - (CDbl(pVlSaldoReceber) + CDbl(pVlSaldoCheques))

                        dsLimiteSaldo.Clear()
                        dsLimiteSaldo = Nothing

                        ' An empty message clears any earlier "not found" marker on the box.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                        Call Formata_Campos()
                    End If
                    ' Closes the recordset in both the found and not-found cases.
                    .Close()
                    RsMovimento = Nothing
                End With

            Else
                lbl_Entidade.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Writes this form's name into Frm_Nome before opening the entity search. The credit figures
    ''' are then recomputed from whatever txt_Entidade holds when Centra_Pesquisa returns.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            Frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            Dim pVlLimite As String = "0"
            Dim pVlSaldoReceber As String = "0"
            Dim pVlSaldoCheques As String = "0"

            Dim dsLimiteSaldo As New DataSet
            dsLimiteSaldo = Funcoes.Get_Saldo_Limite_Credito(txt_Entidade.Text, "0")

            If dsLimiteSaldo.Tables.Count > 0 Then
                If dsLimiteSaldo.Tables("TBL_ANALISE_CREDITO").Rows.Count > 0 Then
                    pVlLimite = dsLimiteSaldo.Tables("TBL_ANALISE_CREDITO").Rows(0).Item("VL_LIMITE").ToString
                    If Not IsNumeric(pVlLimite) Then pVlLimite = "0"
                End If
                If CDbl(pVlLimite) > 0 Then
                    If dsLimiteSaldo.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows.Count > 0 Then
                        pVlSaldoReceber = dsLimiteSaldo.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows(0).Item("VL_SALDO").ToString
                        If Not IsNumeric(pVlSaldoReceber) Then pVlSaldoReceber = "0"
                    End If
                    If dsLimiteSaldo.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows.Count > 0 Then
                        pVlSaldoCheques = dsLimiteSaldo.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows(0).Item("VL_SALDO").ToString
                        If Not IsNumeric(pVlSaldoCheques) Then pVlSaldoCheques = "0"
                    End If
                End If
            End If

            ed_VlLimite_Credito.Text = pVlLimite
            ed_VlSaldo_Limite_Credito.Text = (CDbl(pVlLimite)) - (CDbl(pVlSaldoReceber) + CDbl(pVlSaldoCheques))

            dsLimiteSaldo.Clear()
            dsLimiteSaldo = Nothing

            ' Re-applies field formatting after the credit boxes are rewritten.
            Call Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Clicking simulates the configured search key, so the button behaves exactly like the
            ' keyboard shortcut.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' As with Pesquisar, exit is triggered by simulating the configured key.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            Call Procedures.Type_Cast(Me)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatch depends on the selected tab's caption text, so renaming a caption stops that tab
    ''' from reloading. The non-settled filters hide the settled total before reloading.
    ''' </summary>
    Private Sub X_EmAberto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_EmAberto.Click

        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Contas_AReceber()
            Case "Contas a Pagar"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Contas_APagar()
            Case "Contas a Transferências"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Transferencias()
        End Select
    End Sub

    Private Sub X_AVencer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_AVencer.Click

        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Contas_AReceber()
            Case "Contas a Pagar"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Contas_APagar()
            Case "Contas a Transferências"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Transferencias()
        End Select
    End Sub

    Private Sub X_Vencidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_Vencidos.Click

        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Contas_AReceber()
            Case "Contas a Pagar"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Contas_APagar()
            Case "Contas a Transferências"

                Me.Label1.Visible = False
                Me.lbl_VlBaixado.Visible = False

                Call Transferencias()
        End Select
    End Sub

    ''' <summary>
    ''' Baixados shows the settled total for receivables and payables. The transfers tab leaves its
    ''' visibility as it was.
    ''' </summary>
    Private Sub X_Baixados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_Baixados.Click

        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"

                Me.Label1.Visible = True
                Me.lbl_VlBaixado.Visible = True

                Call Contas_AReceber()
            Case "Contas a Pagar"

                Me.Label1.Visible = True
                Me.lbl_VlBaixado.Visible = True

                Call Contas_APagar()
            Case "Contas a Transferências"

                Call Transferencias()
        End Select

    End Sub

    Private Sub X_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_Todos.Click

        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"

                Me.lbl_VlBaixado.Text = 0
                Me.Label1.Visible = True
                Me.lbl_VlBaixado.Visible = True

                Call Contas_AReceber()
            Case "Contas a Pagar"

                Me.lbl_VlBaixado.Text = 0
                Me.Label1.Visible = True
                Me.lbl_VlBaixado.Visible = True

                Call Contas_APagar()
            Case "Contas a Transferências"

                Call Transferencias()
        End Select

    End Sub

    ''' <summary>
    ''' An empty grid exits before CurrentRow is read. Column 5 is read by position, so reordering
    ''' the grid's columns changes which value is passed on.
    ''' </summary>
    Private Sub dgv_Contas_AReceber_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Contas_AReceber.DoubleClick
        Try
            If dgv_Contas_AReceber.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells(5).Value
            ' frm_Nome and Frm_Nome are the same variable, since VB names are case-insensitive. It
            ' is set before opening the maintenance form.
            frm_Nome = "CHAMOU_CADASTRO"

            ' Rows whose origin is "CHQ" open the received-cheques form; every other origin opens
            ' the receivable-titles form.
            If dgv_Contas_AReceber.CurrentRow.Cells("DS_ORIGEM").Value = "CHQ" Then
                Call Procedures.CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
            Else
                Call Procedures.CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_AReceber, 0)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
           "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' As with receivables, except the code comes from column 3 by position and the payable-titles
    ''' form is always opened.
    ''' </summary>
    Private Sub dgv_Contas_APagar_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Contas_APagar.DoubleClick
        Try
            If dgv_Contas_APagar.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Contas_APagar.CurrentRow.Cells(3).Value
            frm_Nome = "CHAMOU_CADASTRO"

            Call Procedures.CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_APagar, 0)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
           "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
