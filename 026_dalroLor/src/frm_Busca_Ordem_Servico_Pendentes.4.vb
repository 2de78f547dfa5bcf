' Lists pending service orders in dgv_Pesquisa and shows the items of the selected order in
' dgv_Detalhamento. Load runs first: it aligns the headers and copies the first row of four
' configuration queries into shared flags, which decide whether the filter controls appear and
' whether the refresh timer starts. Shown then applies the saved form settings, fills the filter
' defaults, maximizes the form and runs the first search. Clicking a row loads its items and
' services, and Finalizar sets the order's CD_STATUS to 2, writing the previous status back if the
' stock calculation fails.
Partial Public Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks each column up by name and aligns its header: codes are centered, descriptions and
    ''' dates are left-aligned, and quantities and money are right-aligned. A name that matches no
    ''' column throws, so the catch reports it and every line after that one is skipped, including
    ''' the AutoGenerateColumns settings.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'ORDEM DE SERVICOS
            Me.dgv_Pesquisa.Columns("CD_ORDEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_STATUS_SITUACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Pesquisa.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Pesquisa.Columns("DS_CIDADE_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Pesquisa.Columns("DS_UF_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_VENDEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DS_VENDEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Pesquisa.Columns("DT_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Pesquisa.Columns("HR_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Pesquisa.Columns("CD_VEICULO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DS_VEICULO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Pesquisa.Columns("NR_PLACA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DS_OBS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' With AutoGenerateColumns off, binding a data source adds no columns of its own, so
            ' the columns named above remain the grid's layout.
            Me.dgv_Pesquisa.AutoGenerateColumns = False

            'ITENS DE ORDEM
            Me.dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Cleans up the value-range boxes: text that is not numeric becomes 0, and each value is then
    ''' redisplayed with Format$ "Standard". For example, under en-US settings "1234.5" becomes
    ''' "1,234.50" and "abc" becomes "0.00".
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint before the work continues.
            Application.DoEvents()

            ' The boxes are reset first so that Format$ below always receives a numeric string.
            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            txt_VlInicial.Text = Format$(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format$(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing frm_Chamou lets the next opening of this form record its caller again, because
    ''' Shown sets frm_Chamou only when it is empty.
    ''' </summary>
    Private Sub frm_Busca_Ordem_Servico_Pendentes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Chamou = ""
            Me.Dispose()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter (13) moves focus to the next control through Enter_Tab only when the filter is
    ''' enabled; otherwise the key is marked handled and dropped. Esc (27) closes the form.
    ''' </summary>
    Private Sub frm_Busca_Ordem_Servico_Pendentes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 13
                    If X_Habilitar_Filtro Then
                        Call Enter_Tab(Me, e)
                    Else
                        e.Handled = True
                    End If

                Case 27
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Busca_Ordem_Servico_Pendentes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Each load stores a new frm_Rel_Financeiro instance in this variable, replacing any
            ' instance it held before.
            frm_Rel_Financeiro_Contas_Receber_Cliente = New frm_Rel_Financeiro

            Call Alinha_Header()

            Dim Dados_Configuracoes_Sistema As New DataSet
            Dados_Configuracoes_Sistema = Get_Configuracoes_Padrao_Sistema()

            ' Each configuration block is guarded for at least one table and one row, so an empty
            ' result leaves its flags at whatever value they held before. Only the first row is
            ' ever read.
            If Dados_Configuracoes_Sistema.Tables.Count > 0 AndAlso Dados_Configuracoes_Sistema.Tables(0).Rows.Count > 0 Then
                X_Pesquisa_Cod_Identificacao_Vinculado = Dados_Configuracoes_Sistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString()
            End If

            Dim Dados_Configuracoes_Usuario As New DataSet
            Dados_Configuracoes_Usuario = Get_Configuracoes_Usuario()

            ' These user settings decide whether Enter navigates between fields, whether the
            ' filter group is shown, and whether the timer below starts.
            If Dados_Configuracoes_Usuario.Tables.Count > 0 AndAlso Dados_Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                X_Exibir_Pendecia_Financeira = Dados_Configuracoes_Usuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString()
                X_Habilitar_Filtro = Dados_Configuracoes_Usuario.Tables(0).Rows(0)("X_HABILITAR_FILTRO_ORDENS_SERVICO_PENDENTES").ToString()
            End If

            Dim Dados_Configuracao_OS As New DataSet
            Dados_Configuracao_OS = Get_Configuracoes_OS()

            ' These values come from the service-order settings. X_Valida_Estoque_Materia_Prima is
            ' later passed to Calcula_Estoque_OS when an order is finalized.
            If Dados_Configuracao_OS.Tables.Count > 0 AndAlso Dados_Configuracao_OS.Tables(0).Rows.Count > 0 Then
                X_Valida_Pendencia_Financeira_NF = Dados_Configuracao_OS.Tables(0).Rows(0)("X_VALIDAR_PENDENCIA_FINANCEIRA").ToString()
                X_Valida_Estoque_Materia_Prima = Dados_Configuracao_OS.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_MATERIA_PRIMA").ToString()
                X_Tecnico_Vendedor = Dados_Configuracao_OS.Tables(0).Rows(0)("X_TECNICO_VENDEDOR").ToString()
                X_Regra_OBS_Gerar_NF = Dados_Configuracao_OS.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString()
            End If

            Dim Dados_Configuracao_Faturamento As New DataSet
            Dados_Configuracao_Faturamento = Get_Configuracoes_Faturamento()

            If Dados_Configuracao_Faturamento.Tables.Count > 0 AndAlso Dados_Configuracao_Faturamento.Tables(0).Rows.Count > 0 Then
                X_Reprocessar_IRRF_NF = Dados_Configuracao_Faturamento.Tables(0).Rows(0)("X_REPROCESSAR_IRRF_NF").ToString()
                X_Deduzir_Desconto_Financeiro = Dados_Configuracao_Faturamento.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString()
            End If


            ' The refresh timer runs only when the filter is off and Nr_Segundos_Pesquisa is
            ' positive. Interval is in milliseconds, so a value of 5 gives 5000.
            If Not X_Habilitar_Filtro Then
                If Nr_Segundos_Pesquisa > 0 Then
                    tim_Pesquisa.Interval = Nr_Segundos_Pesquisa * 1000
                    tim_Pesquisa.Enabled = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load, so the flags read there are already set. Saved form settings are applied
    ''' before Formata_Campos, and the search runs only after the filter defaults are filled and the
    ''' window is maximized.
    ''' </summary>
    Private Sub frm_Busca_Ordem_Servico_Pendentes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            Call Formata_Campos()

            ' With the filter on, both emission-date boxes start at Dt_Servidor_Login, and the
            ' filter group and the pending-quote toggle are shown with the toggle checked.
            If X_Habilitar_Filtro Then
                txt_DtEmissao_Inicial.Text = Dt_Servidor_Login
                txt_DtEmissao_Final.Text = Dt_Servidor_Login
                btn_Filtro_Orcamento_Pendente.Visible = True
                btn_Filtro_Orcamento_Pendente.Checked = True
                gb_Filtro.Visible = True
            End If

            ' The caller is recorded only when no other form has already set it.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            Me.WindowState = FormWindowState.Maximized

            ' The search runs last so that it sees the filter values set above.
            Call Pesquisar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing on an empty grid. The status buttons are enabled only when the current row's
    ''' CD_STATUS_SITUACAO is numeric, so a null or text value disables both. The item and service
    ''' grids are then reloaded for that row.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            If Not IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value) Then
                btn_Atualiza_Status.Enabled = False
                btn_Voltar_Status.Enabled = False
            Else
                btn_Atualiza_Status.Enabled = True
                btn_Voltar_Status.Enabled = True
            End If

            Call Pesquisar_Itens()
            Call Pesquisar_Servicos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' No Try block wraps this call, so any error handling is left to Selecionar.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

    ''' <summary>
    ''' Finalizes the current order in this order: value checks, user permission, user confirmation,
    ''' status update, then stock calculation. The status is rolled back when the stock calculation
    ''' fails.
    ''' </summary>
    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Try
            ' A non-numeric CD_ORDEM ends the method without any message.
            If Not IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value) Then Exit Sub
            ' Status 2 is the value the UPDATE below writes, so an order already at 2 is rejected
            ' before the permission query runs.
            If dgv_Pesquisa.CurrentRow.Cells("CD_STATUS").Value = 2 Then
                MsgBox("Ordem de Serviço já Encontra-se Finalizada.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar OS."
            Application.DoEvents()

            ' Reads the permission column from TBL_USUARIOS for the logged-in user and converts it
            ' with CBool. A false value stops the method with instructions on where to change the
            ' setting.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                      "X_PERMITIR_FINALIZAR_ORDEM_SERVICO", "TBL_USUARIOS",
                                      "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Finalizar Ordem de Serviço!" & vbNewLine &
                       "Verifique as Configurações do Usuário." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].",
                       vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Finalizar Ordem de Serviço?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' The row's status is kept before the update so that it can be restored if the stock
            ' calculation fails.
            Dim Cd_Status_Cancelada As String = dgv_Pesquisa.CurrentRow.Cells("CD_STATUS").Value

            frm_Principal.st_Status.Text = "Aguarde... Finalizando Ordem de Serviço."
            Application.DoEvents()

            ' The new status is written before the stock is calculated. GravarMD5 runs after every
            ' UPDATE to TBL_ORDEM_SERVICO, for the same CD_ORDEM.
            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value)
            Call GravarMD5(String.Format("CD_ORDEM = {0}", dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value), "TBL_ORDEM_SERVICO", "")

            ' When Calcula_Estoque_OS returns False, the saved status is written back, so a row at
            ' status 1 goes 1 → 2 → 1 and the grid is not refreshed. When it returns True, the
            ' user sees a success message and the list is searched again.
            If Not Calcula_Estoque_OS(Cod_Ordem_Servico, Me, False, X_Valida_Estoque_Materia_Prima) Then
                frm_Principal.st_Status.Text = "Aguarde... Finalizando Ordem de Serviço."
                Application.DoEvents()

                ' The saved status is concatenated back into the statement as text.
                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = " & Cd_Status_Cancelada & " WHERE CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value)
                Call GravarMD5(String.Format("CD_ORDEM = {0}", dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value), "TBL_ORDEM_SERVICO", "")
            Else
                MsgBox("ORDEM DE SERVIÇO FINALIZADA COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unbinding the grid first empties it while the loading indicator is shown. The indicator is
    ''' then closed once Pesquisar returns.
    ''' </summary>
    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        dgv_Pesquisa.DataSource = Nothing

        Call Procedures.Loading_Inicia(False)

        Call Pesquisar()

        Call Procedures.Loading_Fim(False)
    End Sub

    Private Sub btn_Atualiza_Status_Click(sender As Object, e As EventArgs) Handles btn_Atualiza_Status.Click
    End Sub

    Private Sub btn_Voltar_Status_Click(sender As Object, e As EventArgs) Handles btn_Voltar_Status.Click
    End Sub

End Class
