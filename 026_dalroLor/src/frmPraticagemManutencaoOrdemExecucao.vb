''' <summary>
''' Search screen for maintenance orders: the user narrows the search by lancha code, funcionário
''' code and one or more service codes, and the grid lists the matching order service rows. Each
''' code field can be typed and checked on Validating, or filled through its lookup button (or F5
''' while the field has focus). Lookups hand back their result through the shared
''' SelecionouRegistroPesquisa and Codigo_Pesquisado values, which the handlers reset around each
''' use. A search first runs ValidarDadosInformados and stops if Verifica_ErrorProvider reports a
''' flagged field; PesquisarDadosGrid then builds the SQL from the fields and binds the result, and
''' double-clicking a row opens frmPraticagemManutencaoOrdem for that order.
''' </summary>
Public Class frmPraticagemManutencaoOrdemExecucao

    Private Sub frmPraticagemManutencaoOrdemExecucao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The tab order manager is built over the whole form before the Try, and its AcrossFirst
        ' scheme is applied as the first load step.
        Dim Tb As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            'Define Ordem de Tabulação
            Tb.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            'Carrega Dicas de Teclas de Atalho
            Call Dicas_BarraMenu(Me, bar_Menu)
            'Carrega Propriedades de Tela
            Call Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

        Catch ex As Exception
            ' The reported text appends the current method's name, found by reflection, so the
            ' error shows which handler failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name)
        End Try
    End Sub
    Private Sub frmPraticagemManutencaoOrdemExecucao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemManutencaoOrdemExecucao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM - TBL_PRATICAGEM_LANCHA - TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Call PesquisarDadosGrid()
    End Sub

    ''' <summary>
    ''' Despite its name, this handles MouseClick on the three lookup buttons and sends a TAB so
    ''' focus moves on to the next control in tab order.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnLancha.MouseClick, btnFuncionario.MouseClick, btnServico.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btnLancha_Click(sender As Object, e As EventArgs) Handles btnLancha.Click
        ' The lookup form returns its result through the shared SelecionouRegistroPesquisa and
        ' Codigo_Pesquisado values, which are read only after this call returns.
        frmPraticagemLanchas.ChamarFormularioPesquisa()
        If SelecionouRegistroPesquisa Then

            ' The flag is cleared right away so a later lookup is not taken as a fresh selection.
            SelecionouRegistroPesquisa = False

            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_PRATICAGEM_LANCHA", lblLancha, txtLancha, "DS_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA")
        End If
    End Sub

    Private Sub btnFuncionario_Click(sender As Object, e As EventArgs) Handles btnFuncionario.Click

        ' frm_Chamou and frm_Nome are set before Centra_Pesquisa opens the entity search.
        frm_Chamou = "frm_Funcionario"
        frm_Nome = "frm_Funcionario"

        frm_PesqEntidades.Text = "Pesquisa Funcionários"
        Centra_Pesquisa(frm_PesqEntidades, "frmPesqFuncionario")

        If SelecionouRegistroPesquisa Then

            SelecionouRegistroPesquisa = False

            ' The extra filter X_FUNCIONARIO = 1 limits the name lookup to entities flagged as
            ' employees, the same rule that txtFuncionario_Validating uses.
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lblFuncionario, txtFuncionario, "DS_ENTIDADE", "CD_ENTIDADE", "X_FUNCIONARIO = 1")

            Call Provider_Erro(frm_Principal.ErrorProvider, txtFuncionario)

        End If
    End Sub

    Private Sub btnServico_Click(sender As Object, e As EventArgs) Handles btnServico.Click
        ' Both shared values are reset before the dialog opens, so a stale selection from an
        ' earlier lookup cannot fill the service field.
        Codigo_Pesquisado = 0
        SelecionouRegistroPesquisa = False

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Serviços"
        parametros.AdicionarColunaGrid("Código", "CD_MATERIAL", False, 160)
        parametros.AdicionarColunaGrid("Nome", "DS_MATERIAL", True, 400)
        parametros.habilitaMultSelecao = True
        parametros.tabelaPesquisa = "TBL_MATERIAIS"
        parametros.sqlPesquisa = "SELECT CD_MATERIAL, DS_MATERIAL FROM TBL_MATERIAIS "
        parametros.filtroSqlPesquisa = " X_SERVICO = 1 "
        Using _frm As New frmPesquisaPadraoPraticagem(parametros)
            _frm.ShowDialog()

            ' With multi-select enabled, codigoSelecionados fills the text box, and the label
            ' marks a multiple selection; if nothing was chosen, both are cleared.
            txtServico.Text = If(SelecionouRegistroPesquisa, _frm.codigoSelecionados, "")
            lblServico.Text = If(SelecionouRegistroPesquisa, "*Seleção multipla", "")
        End Using
    End Sub

    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFuncionario.KeyPress, txtLancha.KeyPress
        ' The typed character's code is passed through Numeros and the character is replaced by
        ' the returned code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub txtLancha_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLancha.Validating
        If txtLancha.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtLancha)
            lblLancha.Text = ""
        Else
            BuscaNomePesquisaSecundaria(txtLancha.Text, "TBL_PRATICAGEM_LANCHA", lblLancha, txtLancha, "DS_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA")
        End If
    End Sub


    Private Sub txtFuncionario_Validating(sender As Object, e As EventArgs) Handles txtFuncionario.Validating
        If txtFuncionario.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtFuncionario)
            lblFuncionario.Text = ""
        Else
            BuscaNomePesquisaSecundaria(txtFuncionario.Text, "TBL_ENTIDADES", lblFuncionario, txtFuncionario, "DS_ENTIDADE", "CD_ENTIDADE", "X_FUNCIONARIO = 1")
        End If
    End Sub


    Private Sub CamposNumericoMultiplos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtServico.KeyPress
        ' A semicolon passes through unchanged, so lists such as 12;15 can be typed; every other
        ' key goes through Numeros as in the single-code fields.
        If e.KeyChar <> ";" Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txtServico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtServico.Validating

        ' A single code is resolved to its name like the other fields, while a list such as 12;15
        ' is checked code by code in ValidarCodigosServicos.
        If Not txtServico.Text.Contains(";") Then

            BuscaNomePesquisaSecundaria(txtServico.Text, "TBL_MATERIAIS", lblServico, txtServico, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 1")

        Else
            ValidarCodigosServicos()
        End If
    End Sub

    Private Sub CarregarIconeBotoes()
        ' Button images come by fixed index from the main form's shared img_Menus list.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Shortcuts act only when Shift is not held; F5 opens the lookup that belongs to whichever
        ' code field has focus.
        If Not Shift Then

            Select Case KeyCode

                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM - TBL_PRATICAGEM_LANCHA - TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO", "")

                Case Cd_Pesquisar
                    Call PesquisarDadosGrid()

                Case Cd_Sair
                    Me.Close()

                Case Keys.F5
                    ChamarPesquisasSecundariosDigitacao()
            End Select
        End If
    End Sub

    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        ' DoEvents lets the status text repaint before the database checks block the UI thread.
        Application.DoEvents()

        ' The service list is checked again here because it can be edited without leaving the
        ' field, so its Validating may not have run.
        Call ValidarCodigosServicos()


        frm_Principal.st_Status.Text = "Pronto."

        ' Any field still flagged stops the search: focus moves to an error field and False tells
        ' PesquisarDadosGrid to do nothing.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    Private Function PesquisarDadosGrid() As Boolean
        ' The function returns True only when the query ran and found no rows; it returns False on
        ' failed validation, on an exception, or when there are rows.
        Dim RegistroVazio As Boolean
        If Not ValidarDadosInformados() Then Return False
        Try
            Dim sqlpesquisa = New System.Text.StringBuilder
            sqlpesquisa.Append(" SELECT TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_ORDEM, CD_FUNCIONARIO,DS_ENTIDADE,TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA,DS_PRATICAGEM_LANCHA,TBL_MATERIAIS.CD_MATERIAL,DS_MATERIAL, TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.DS_INSTRUCOES ")
            sqlpesquisa.Append(" FROM TBL_PRATICAGEM_MANUTENCAO_ORDEM ")
            sqlpesquisa.Append(" INNER JOIN TBL_PRATICAGEM_LANCHA on TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_PRATICAGEM_LANCHA ")
            sqlpesquisa.Append(" INNER JOIN TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO on TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ORDEM = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_ORDEM ")
            sqlpesquisa.Append(" LEFT JOIN TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO on TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO.CD_ORDEM = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_ORDEM and ")
            sqlpesquisa.Append("                                                          TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO.CD_ITEM_SERVICO = TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ITEM ")
            sqlpesquisa.Append(" LEFT JOIN TBL_ENTIDADES on TBL_ENTIDADES.CD_ENTIDADE = TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO.CD_FUNCIONARIO ")
            sqlpesquisa.Append(" INNER JOIN TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_MATERIAL ")
            sqlpesquisa.Append(" INNER JOIN TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS on TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_PRATICAGEM_PLANO_MANUTENCAO = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_PRATICAGEM_PLANO_MANUTENCAO and ")
            sqlpesquisa.Append("                                                        TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_ITEM_SERVICO = TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ITEM_PLANO ")
            ' The base query keeps only orders with CD_STATUS 1; each optional filter below is
            ' appended with AND after this clause.
            sqlpesquisa.Append(" WHERE CD_STATUS = 1 ")


            Dim codigoLancha As Long
            Dim codigoFuncionario As Long
            ' TryParse skips the filter when the text is empty or not numeric, so a blank field
            ' means no restriction.
            If Long.TryParse(txtLancha.Text, codigoLancha) Then sqlpesquisa.Append(String.Format(" AND TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = {0} ", codigoLancha))
            ' The entity columns come from LEFT JOINs, so once this filter is set, rows with no
            ' assigned employee drop out because their CD_ENTIDADE is NULL.
            If Long.TryParse(txtFuncionario.Text, codigoFuncionario) Then sqlpesquisa.Append(String.Format(" AND TBL_ENTIDADES.CD_ENTIDADE = {0}", codigoFuncionario))
            ' Example: 12;15 is split into 12 and 15 and becomes AND TBL_MATERIAIS.CD_MATERIAL in
            ' (12,15). A segment that CLng cannot convert raises an exception, and the Catch below
            ' reports it.
            If Not String.IsNullOrEmpty(txtServico.Text) Then sqlpesquisa.Append(String.Format(" AND TBL_MATERIAIS.CD_MATERIAL in ({0})", String.Join(",", Split(txtServico.Text, ";").Select(Function(codigo) CLng(codigo)))))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Dim ds As New DataSet
            Dim _bds As New BindingSource
            Call Set_Data_Pesquisa(sqlpesquisa.ToString, ds, "TBL_PRATICAGEM_MANUTENCAO_ORDEM")
            _bds = New BindingSource With {.DataSource = ds, .DataMember = "TBL_PRATICAGEM_MANUTENCAO_ORDEM"}
            ' The user's saved ordering is applied to the BindingSource before it is bound, so the
            ' grid appears already sorted.
            Call Ordenar_Dados_Configuracao_Usuario(_bds)
            dgvPesquisa.DataSource = _bds
            frm_Principal.st_Status.Text = "Pronto."
            txtQuantidadeItens.Text = _bds.Count
            ' The empty-result flag comes from the bound row count, and that count is also shown
            ' in txtQuantidadeItens.
            RegistroVazio = _bds.Count = 0

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name)
        End Try
        Return RegistroVazio
    End Function

    Public Sub ChamarPesquisasSecundariosDigitacao()
        ' Only the focused field's lookup is triggered; if none of the three has focus, F5 does
        ' nothing.
        If txtLancha.Focused Then
            btnLancha.PerformClick()
        ElseIf txtFuncionario.Focused Then
            btnFuncionario.PerformClick()
        ElseIf txtServico.Focused Then
            btnServico.PerformClick()
        End If
    End Sub


    Private Sub ValidarCodigosServicos()
        Try
            If txtServico.Text <> "" Then
                ' Example: 12;;15 or a trailing 12; yields an empty segment and is flagged for
                ' stray semicolons, while 12;ab is flagged as a code with no matching service.
                Dim codigosServicos() As String = Split(txtServico.Text, ";")
                Dim codigoNumerico As Long
                For Each codigoServico In codigosServicos
                    If codigoServico = "" Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtServico, "Existem simbolos de ponto e virgula desnecessários")
                        Exit Sub
                    ElseIf Not Long.TryParse(codigoServico, codigoNumerico) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtServico, $"Não existe serviço com o código {codigoServico}")
                        Exit Sub
                    ElseIf retornarValorConsulta(Of String)(String.Format("Select CD_MATERIAL from TBL_MATERIAIS where X_SERVICO = 1 and CD_MATERIAL = {0}", codigoNumerico)) = "" Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtServico, $"Não existe serviço com o código {codigoServico}")
                        Exit Sub
                    End If
                Next
                lblServico.Text = "*Seleção multipla"
            Else
                lblServico.Text = ""
            End If
            ' Provider_Erro is called here without a message once every code has passed or the
            ' field is empty, the same call the other fields make when their input is acceptable.
            Call Provider_Erro(frm_Principal.ErrorProvider, txtServico)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), "")
        End Try
    End Sub

    Private Sub dgvPesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgvPesquisa.DoubleClick
        Try
            If dgvPesquisa.RowCount > 0 Then
                ' The selected order's CD_ORDEM, frm_Nome and the selection flag are set as shared
                ' state before Centra_Detalhamento opens the detail form.
                Codigo_Pesquisado = Me.dgvPesquisa.CurrentRow.Cells("CD_ORDEM").Value
                Dim _frm As New frmPraticagemManutencaoOrdem
                frm_Nome = "Geracao_ordem"
                SelecionouRegistroPesquisa = True
                Call Centra_Detalhamento(_frm)
                ' The shared values are reset after Centra_Detalhamento returns, so later searches
                ' on any screen start without this order's selection.
                SelecionouRegistroPesquisa = False
                Codigo_Pesquisado = 0
                frm_Nome = Nothing
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name)
        End Try
    End Sub

End Class
