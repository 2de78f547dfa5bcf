' Drives the settlement screen. The header record is loaded, saved and deleted through ADO
' recordsets, while each tab's rows are read into bound grids and edited in modal detail forms,
' after which the tab and the totals are reloaded. _editandoRegistro and _statusAtual together
' gate the buttons, so ControlarBotoes must run after any change to either. Codigo_Pesquisado
' passes along which settlement to show: Gravar, Cancelar, GravarStatus, ValidarLote and the
' search set it before calling Localizar, which clears it. AvancarStatus relies on CarregarTotais'
' comparison of owed and received money, and on finalizing it posts write-offs, cheque redemptions
' and the advance before the status is written.
Imports ADODB
Imports System.Text
Imports Mivorio.Empresarial.Dominio.Entidades.AcertoFinanceiro

''' <summary>
''' The settlement header (TBL_FINANCEIRO_ACERTO_FINANCEIRO) and its tabs: the record commands, the
''' grids of each tab and the status steps. A settlement starts Pendente, is sent to Aguardando
''' Finalização and, when finalized, settles its titles, redeems its cheques and posts the advance.
''' </summary>
Partial Public Class frmAcertoFinanceiro
    Inherits System.Windows.Forms.Form

    ''' <summary>True between Novo/Alterar and Gravar/Cancelar.</summary>
    Private _editandoRegistro As Boolean
    ''' <summary>
    ''' Starts as pending, is reset by Novo and is read back from NR_STATUS by Localizar.
    ''' ControlarBotoes, IsEditandoRegistro and AvancarStatus branch on it, so it must match the
    ''' stored row before any of them run.
    ''' </summary>
    Private _statusAtual As Integer = STATUS_PENDENTE

#Region "Formulário"

    ''' <summary>
    ''' Runs when the form loads: it applies the user's permissions and form settings and fills the
    ''' operation types, then either opens the settlement requested by a calling screen or starts a
    ''' new record.
    ''' </summary>
    Private Sub CarregarFormulario()
        Try
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The user's own settings: advance write-off (loaded at login) and releasing sales on
            ' credit (X_PERMITE_LIBERAR_VENDA_APRAZO); cancelling and finalizing follow the screen's
            ' delete and change permissions.
            _usuarioPossuiPermissaoBaixarAdiantamento = Variaveis.X_Permitir_Baixar_Adto
            _usuarioPossuiPermissaoCancelarAcertoFinanceiro = PermissaoTela("X_EXCLUIR")
            _usuarioPossuiPermissaoFinalizarAcertoFinanceiro = PermissaoTela("X_ALTERAR")
            Dim configuracaoUsuario As DataSet = Get_Configuracoes_Usuario()
            ' The flag stays False unless the settings query returned a row that has the column;
            ' CBool is applied to the column's text, so that text must read as a boolean or a
            ' number.
            _usuarioPossuiPermissaoLiberarVendasAPrazo = configuracaoUsuario.Tables.Count > 0 AndAlso configuracaoUsuario.Tables(0).Rows.Count > 0 AndAlso
                configuracaoUsuario.Tables(0).Columns.Contains("X_PERMITE_LIBERAR_VENDA_APRAZO") AndAlso CBool(configuracaoUsuario.Tables(0).Rows(0)("X_PERMITE_LIBERAR_VENDA_APRAZO").ToString())

            ' Filled only when empty, so a second load does not duplicate the entries; the order
            ' matters because index 0 means Recebimento and index 1 means Pagamento in Gravar,
            ' Localizar and ControlarGridsPorOperacao.
            If cmbTipoOperacao.Items.Count = 0 Then cmbTipoOperacao.Items.AddRange({"Recebimento", "Pagamento"})

            ' frm_Nome equal to "CHAMOU_CADASTRO" with a positive Codigo_Pesquisado means the
            ' screen was opened to show that settlement, so it is located instead of starting a
            ' new record; this form sets the same pair before opening the client and branch
            ' screens.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
            Else
                Novo(False)
            End If
        Catch ex As Exception
            ' Errors are reported with the failing method's name appended, and the form stays as
            ' it was.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function PermissaoTela(campo As String) As Boolean
        ' State 1 is ADO's open state, so a missing, closed or empty permissions recordset counts
        ' as no permission and the matching buttons stay disabled.
        Return _tbPermissoes IsNot Nothing AndAlso _tbPermissoes.State = 1 AndAlso Not _tbPermissoes.EOF AndAlso CBool(_tbPermissoes.Fields(campo).Value)
    End Function

    Private Sub CarregarConfiguracoesGrids()
        ConfigurarGridTitulos()
        ' dgvTitulos is set up by ConfigurarGridTitulos, so only the other four grids go through
        ' the shared column-visibility call; all five are saved in SalvarConfiguracaoColunasGrids.
        For Each grid In {dgvChequesReceber, dgvChequesRecebidos, dgvRecebimentos, dgvTitulosTerceiros}
            ConfigurarExibicaoColunasGrid(Me.Name, grid, False)
        Next
        For Each item As ToolStripItem In {SeparadorBotaoEdicaoColunasGridChequesRecebidos, btnConfigurarColunasGridChequesRecebidos, SeparadorBotaoEdicaoColunasGridRecebimentos,
                                          btnConfigurarColunasGridRecebimentos, SeparadorBotaoEdicaoColunasGridTitulosTerceiros, btnConfigurarColunasGridTitulosTerceiros,
                                          SeparadorBotaoEdicaoColunasGridChequesReceber, btnConfigurarColunasGridChequesReceber}
            ' The column-setup buttons and their separators show only when the user may configure
            ' columns.
            item.Visible = Variaveis.X_Permitir_Configurar_Colunas
        Next
    End Sub

    Private Sub SalvarConfiguracaoColunasGrids()
        For Each grid In {dgvTitulos, dgvChequesReceber, dgvChequesRecebidos, dgvRecebimentos, dgvTitulosTerceiros}
            SalvarConfiguracaoColunasGrid(Me.Name, grid, False)
        Next
    End Sub

    Private Sub LiberarRecursos()
        ' The permissions recordset is closed before the form is released; from then on
        ' PermissaoTela returns False for every field.
        If _tbPermissoes IsNot Nothing AndAlso _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' True keeps the form open: an edit in progress is offered for saving first.
    ''' </summary>
    Private Function ValidarFecharFormulario() As Boolean
        ' Only an edit in progress needs a decision; otherwise the function returns False and the
        ' form closes.
        If _editandoRegistro Then
            Select Case MsgBox($"{Me.Text} não salvo.{vbCr}Salvar Registro?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                Case MsgBoxResult.Cancel : Return True
                ' After saving, the form stays open only if Gravar left the edit active, which
                ' happens when validation stopped the save. Answering No falls through and closes
                ' the form, discarding the edit.
                Case MsgBoxResult.Yes : Gravar(False) : Return _editandoRegistro
            End Select
        End If
        Return False
    End Function

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        ' Any shortcut pressed with Shift is ignored.
        If Shift Then Exit Sub
        Select Case KeyCode
            ' Novo(True) first offers to save an edit in progress, unlike the Novo(False) calls
            ' elsewhere.
            Case Variaveis.Cd_Novo : Novo(True)
            Case Variaveis.Cd_Editar : Alterar()
            Case Variaveis.Cd_Excluir : Excluir()
            Case Variaveis.Cd_Salvar : Gravar(True)
            Case Variaveis.Cd_Cancelar : Cancelar()
            Case Variaveis.Cd_Pesquisar : Pesquisar()
            Case Variaveis.Cd_Imprimir : Relatorio()
            Case Variaveis.Cd_InfoTab : Informacao()
            Case Variaveis.Cd_Sair : Close()
        End Select
    End Sub

    Private Sub Informacao()
        Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO", "")
    End Sub

    Private Sub Relatorio()
        ' An unsaved record has no code to filter the report by.
        If Not IsGravado() Then Exit Sub
        ' The report is limited to this settlement through a record-selection formula on its code.
        Ds_Formula_Relatorio = "{TBL_FINANCEIRO_ACERTO_FINANCEIRO.CD_ACERTO_FINANCEIRO} = " & CLng(lbl_Cod.Text)
        Centra_Relatorio("rel_Financeiro_Acerto_Financeiro.lay", "ACERTO FINANCEIRO.", "Relatório de Acerto Financeiro", Nothing, "", 0)
    End Sub

#End Region

#Region "Registro"

    Private Function IsGravado() As Boolean
        ' A record counts as saved once lbl_Cod holds a number; Novo clears the label and
        ' Localizar fills it.
        Return IsNumeric(lbl_Cod.Text)
    End Function

    Private Function IsEditandoRegistro() As Boolean
        ' Tab rows change only while a pending settlement is being edited; a saved settlement that
        ' is awaiting finalization or finalized can't even enter edit mode, because btn_Editar
        ' requires the pending status.
        Return _editandoRegistro AndAlso _statusAtual = STATUS_PENDENTE
    End Function

    ''' <summary>
    ''' Header fields editable only while editing; the tab buttons follow the selection of each
    ''' grid.
    ''' </summary>
    Private Sub ControlarBotoes()
        Dim incluir = PermissaoTela("X_INCLUIR"), alterar = PermissaoTela("X_ALTERAR"), excluir = PermissaoTela("X_EXCLUIR")
        Habilita_Campo(If(_editandoRegistro, 1, 2), Me)
        ' The lot box is locked during an edit, so typing a code can't load another settlement
        ' over the unsaved changes.
        txtLote.Enabled = Not _editandoRegistro
        btn_Novo.Enabled = incluir AndAlso Not _editandoRegistro
        ' Edit and delete need a saved pending settlement; delete is also left available during an
        ' edit.
        btn_Editar.Enabled = alterar AndAlso Not _editandoRegistro AndAlso IsGravado() AndAlso _statusAtual = STATUS_PENDENTE
        btn_Excluir.Enabled = excluir AndAlso IsGravado() AndAlso _statusAtual = STATUS_PENDENTE
        btn_Salvar.Enabled = _editandoRegistro
        btn_Cancelar.Enabled = _editandoRegistro
        ' The operation type can be chosen only before the first save, since Gravar writes
        ' NR_TIPO_OPERACAO only when inserting.
        cmbTipoOperacao.Enabled = _editandoRegistro AndAlso Not IsGravado()
        ' Advancing works from pending and from awaiting finalization, and going back only from
        ' awaiting; cancelling is offered in every status, and CancelarAcertoFinanceiro itself
        ' refuses a finalized settlement.
        btnAvancarStatus.Enabled = IsGravado() AndAlso Not _editandoRegistro AndAlso _statusAtual <> STATUS_FINALIZADO
        btnVoltarStatus.Enabled = IsGravado() AndAlso Not _editandoRegistro AndAlso _statusAtual = STATUS_AGUARDANDO_FINALIZACAO
        btnCancelarAcertoFinanceiro.Enabled = IsGravado() AndAlso Not _editandoRegistro AndAlso _usuarioPossuiPermissaoCancelarAcertoFinanceiro
        ed_status.Text = If(_statusAtual = STATUS_FINALIZADO, "Finalizado", If(_statusAtual = STATUS_AGUARDANDO_FINALIZACAO, "Aguardando Finalização", "Pendente"))
        ' Each tab's add button follows IsEditandoRegistro; the edit and delete buttons below also
        ' depend on each grid's selection.
        For Each botao As ToolStripItem In {btnAdicionarTitulos, btnAdicionarChequesReceber, btnAdicionarChequeRecebido, btnAdicionarRecebimentos, btnAdicionarTitulosTerceiros}
            botao.Enabled = IsEditandoRegistro()
        Next
        ControlarBotoesAbaTitulos()
        ControlarBotoesAbaChequesReceber()
        ControlarBotoesAbaChequesRecebidos()
        ControlarBotoesAbaRecebimentos()
        ControlarBotoesAbaTitulosTerceiros()
    End Sub

    Private Sub ControlarBotoesAba(grid As DataGridView, editar As ToolStripItem, excluir As ToolStripItem)
        Dim selecionados = grid.SelectedRows.Count
        ' Editing needs exactly one selected row, which matches CodigoSelecionado returning 0
        ' otherwise; deleting accepts any number of rows.
        editar.Enabled = IsEditandoRegistro() AndAlso selecionados = 1
        excluir.Enabled = IsEditandoRegistro() AndAlso selecionados > 0
    End Sub

    Private Sub ControlarBotoesAbaChequesReceber()
        ControlarBotoesAba(dgvChequesReceber, btnEditarChequeReceber, btnExcluirChequeReceber)
    End Sub

    Private Sub ControlarBotoesAbaChequesRecebidos()
        ControlarBotoesAba(dgvChequesRecebidos, btnEditarChequeRecebido, btnExcluirChequeRecebido)
    End Sub

    Private Sub ControlarBotoesAbaRecebimentos()
        ControlarBotoesAba(dgvRecebimentos, btnEditarRecebimento, btnExcluirRecebimento)
    End Sub

    Private Sub ControlarBotoesAbaTitulosTerceiros()
        ControlarBotoesAba(dgvTitulosTerceiros, btnEditarTituloTerceiro, btnExcluirTituloTerceiro)
    End Sub

    ''' <summary>
    ''' Index 0 (Recebimento) shows the receiving tabs; index 1 (Pagamento) only the titles and the
    ''' cash entries.
    ''' </summary>
    Private Sub ControlarGridsPorOperacao(ByVal indice As Integer)
        ' Only index 1 means Pagamento; index 0 and any other value, including -1 when nothing is
        ' selected, fall to Recebimento.
        operacaoAtual = If(indice = 1, TipoOperacao.Pagamento, TipoOperacao.Recebimento)
        Dim recebimento = (operacaoAtual = TipoOperacao.Recebimento)
        ' The receiving tabs are removed from and re-added to the tab control rather than hidden.
        ' The Contains checks keep repeated calls from adding a tab twice or removing one that is
        ' absent, and a re-added tab goes to the end of the tab order.
        For Each aba In {tabChequesRecebidos, tabTitulosTerceiros, tabResgateCheques}
            If recebimento AndAlso Not tabPrincipal.TabPages.Contains(aba) Then tabPrincipal.TabPages.Add(aba)
            If Not recebimento AndAlso tabPrincipal.TabPages.Contains(aba) Then tabPrincipal.TabPages.Remove(aba)
        Next
        ' The other-deductions and other-additions controls show only for payments.
        _VL_OUTRAS_DEDUCOES.Visible = Not recebimento
        _VL_OUTROS_ACRESCIMOS.Visible = Not recebimento
        lkbCliente.Text = If(recebimento, "Cliente", "Fornecedor")
    End Sub

    Private Sub Novo(ByVal Confirmar As Boolean)
        Try
            ' Only Novo(True) offers to save a pending edit; answering No discards it.
            If Confirmar AndAlso _editandoRegistro Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(False)
            End If
            Type_Cast(Me)
            ' With lbl_Cod cleared, IsGravado is False and every grid query below runs with code
            ' 0, so the tabs come back empty.
            lbl_Cod.Text = ""
            _statusAtual = STATUS_PENDENTE
            cmbTipoOperacao.SelectedIndex = 0
            txtFilial.Text = Codigo_Filial
            ValidarFilial()
            txtDataRecebimento.Text = Busca_DataHora_Servidor(1)
            ' Without insert permission the new record opens with edit mode off, so every field
            ' stays locked.
            _editandoRegistro = PermissaoTela("X_INCLUIR")
            CarregarGrids()
            ControlarBotoes()
            frm_Principal.ErrorProvider.Clear()
            If txtEntidade.Enabled Then txtEntidade.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        ' Checking the button holds the shortcut to the toolbar's rules: edit permission, a saved
        ' pending record, and no edit already in progress.
        If Not btn_Editar.Enabled Then Exit Sub
        ' Verifica_Dias_Alterar_Dados receives the creation date; when it returns False the record
        ' is not put into edit mode.
        If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub
        _editandoRegistro = True
        ControlarBotoes()
    End Sub

    Private Sub Cancelar()
        ' Cancelling a saved record reloads it from the database, discarding every change on
        ' screen; an unsaved record is replaced by a blank new one.
        If IsGravado() Then
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
        Else
            Novo(False)
        End If
    End Sub

    Private Sub Pesquisar()
        frm_Nome = Me.Name
        ' The code is cleared first, so a search closed without a choice does not reload an old
        ' code.
        Codigo_Pesquisado = 0
        Centra_Pesquisa(frm_PesqPadrao, "frmAcertoFinanceiro", False, False)
        If SelecionouRegistroPesquisa AndAlso Codigo_Pesquisado > 0 Then Localizar()
    End Sub

    Private Sub ValidarLote()
        ' Only a number that differs from the current code loads a settlement; typing the current
        ' code again does nothing.
        If IsNumeric(txtLote.Text) AndAlso txtLote.Text <> lbl_Cod.Text Then
            Codigo_Pesquisado = CLng(txtLote.Text)
            Localizar()
        End If
    End Sub

    ''' <summary>
    ''' Shows the settlement in Codigo_Pesquisado and its tabs.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A zero or negative code shows nothing and leaves the screen as it is.
            If Codigo_Pesquisado <= 0 Then Exit Sub
            Loading_Inicia(False)
            Dim rst As New Recordset
            ' The query is filtered by the current company too, so a code belonging to another
            ' company reports no record.
            rst.Open("SELECT ACERTO.*, CLIENTE.DS_ENTIDADE, FILIAL.DS_FILIAL, USUARIO.DS_LOGIN, USUARIO_AT.DS_LOGIN AS DS_LOGINAT " &
                     "FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO ACERTO " &
                     "LEFT JOIN TBL_ENTIDADES CLIENTE ON CLIENTE.CD_ENTIDADE = ACERTO.CD_CLIENTE " &
                     "LEFT JOIN TBL_EMPRESAS_FILIAIS FILIAL ON FILIAL.CD_FILIAL = ACERTO.CD_FILIAL AND FILIAL.CD_EMPRESA = ACERTO.CD_EMPRESA " &
                     "LEFT JOIN TBL_USUARIOS USUARIO ON USUARIO.CD_CODUSUARIO = ACERTO.CD_USUARIO " &
                     "LEFT JOIN TBL_USUARIOS USUARIO_AT ON USUARIO_AT.CD_CODUSUARIO = ACERTO.CD_USUARIOAT " &
                     "WHERE ACERTO.CD_ACERTO_FINANCEIRO = " & CLng(Codigo_Pesquisado) & " AND ACERTO.CD_EMPRESA = " & Codigo_Empresa,
                     ConexaoBd.CnBanco, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            ' Cleared right after the query so no later call reuses the code by accident.
            Codigo_Pesquisado = 0
            If rst.EOF Then
                rst.Close()
                Loading_Fim(False)
                MsgBox("Nenhum Registro Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Type_Cast(Me)
            lbl_Cod.Text = rst.Fields("CD_ACERTO_FINANCEIRO").Value
            txtLote.Text = lbl_Cod.Text
            ' NR_TIPO_OPERACAO holds the combo index written by Gravar, 0 for Recebimento and 1
            ' for Pagamento; an unreadable value falls back to 0.
            cmbTipoOperacao.SelectedIndex = ToInteger(Texto_Campo(rst, "NR_TIPO_OPERACAO"), 0)
            ' A missing status is treated as pending.
            _statusAtual = ToInteger(Texto_Campo(rst, "NR_STATUS"), STATUS_PENDENTE)
            txtEntidade.Text = Texto_Campo(rst, "CD_CLIENTE")
            lblCliente.Text = Texto_Campo(rst, "DS_ENTIDADE")
            txtFilial.Text = Texto_Campo(rst, "CD_FILIAL")
            lblFilial.Text = Texto_Campo(rst, "DS_FILIAL")
            ' The receipt date is shown only when the column holds a date; otherwise the box keeps
            ' whatever Type_Cast left.
            If IsDate(rst.Fields("DT_RECEBIMENTO").Value) Then txtDataRecebimento.Text = Format(CDate(rst.Fields("DT_RECEBIMENTO").Value), "dd/MM/yyyy")
            txtObservacao.Text = Texto_Campo(rst, "DS_OBS")
            txtAdiantamento.Text = Format(ToDouble(Texto_Campo(rst, "VL_ADIANTAMENTO"), 0), "Standard")
            lbl_DtCadastro.Text = Texto_Campo(rst, "DT_CADASTRO")
            lbl_DtAtualizacao.Text = Texto_Campo(rst, "DT_ATUALIZACAO")
            lbl_Usuario.Text = Texto_Campo(rst, "DS_LOGIN")
            lbl_UsuarioAt.Text = Texto_Campo(rst, "DS_LOGINAT")
            rst.Close()
            ' The cached client and branch codes are refreshed from the loaded values;
            ' FinalizarAcertoFinanceiro and ObterContaCorrenteRecebimento read _codigoFilial for
            ' the branch defaults.
            _codigoCliente = ToInteger(txtEntidade.Text, 0)
            _codigoFilial = ToInteger(txtFilial.Text, 0)
            _editandoRegistro = False
            ' Grids load only after lbl_Cod holds the new code, because each query filters by it;
            ' ControlarBotoes comes after them so the selection-based buttons see the loaded rows.
            CarregarGrids()
            ControlarBotoes()
            Loading_Fim(False)
        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the header. Mostrar False saves without asking (the close and new-record prompts).
    ''' </summary>
    Private Sub Gravar(ByVal Mostrar As Boolean)
        Try
            ' Nothing is written outside an edit, so the shortcut and the close prompt can call
            ' this at any time.
            If Not _editandoRegistro Then Exit Sub
            ' The return values are not used; each validation marks its problem on the
            ' ErrorProvider, and that is checked next.
            ValidarEntidade()
            ValidarFilial()
            ValidarDataRecebimento()
            ValidarAdiantamento()
            ' Any control still flagged stops the save, and the record stays in edit mode.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)
            Dim rst As New Recordset
            ' An empty lbl_Cod gives code 0, which matches no row, so a new record reaches AddNew;
            ' a saved record is reopened for update under a pessimistic lock.
            rst.Open("SELECT * FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO WHERE CD_ACERTO_FINANCEIRO = " & ToLong(lbl_Cod.Text, 0),
                     ConexaoBd.CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            If rst.EOF Then
                ' Company, creating user, pending status and operation type are set only when
                ' inserting; later saves leave the stored values as they are.
                rst.AddNew()
                rst.Fields("CD_EMPRESA").Value = Codigo_Empresa
                rst.Fields("CD_USUARIO").Value = Codigo_Usuario
                rst.Fields("NR_STATUS").Value = STATUS_PENDENTE
                rst.Fields("NR_TIPO_OPERACAO").Value = cmbTipoOperacao.SelectedIndex
            End If
            rst.Fields("CD_CLIENTE").Value = CLng(txtEntidade.Text)
            rst.Fields("CD_FILIAL").Value = CLng(txtFilial.Text)
            rst.Fields("DT_RECEBIMENTO").Value = CDate(txtDataRecebimento.Text)
            ' A blank observation is stored as NULL rather than as an empty string.
            rst.Fields("DS_OBS").Value = If(Trim(txtObservacao.Text) = "", DBNull.Value, CType(txtObservacao.Text, Object))
            rst.Fields("VL_ADIANTAMENTO").Value = ToDouble(txtAdiantamento.Text, 0)
            ' The updating user and time are written on every save, including the first.
            rst.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rst.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            rst.Update()
            rst.Close()

            ' A new record's code is taken from the table's identity after the update.
            If Not IsGravado() Then lbl_Cod.Text = Busca_Identity("TBL_FINANCEIRO_ACERTO_FINANCEIRO")
            Loading_Fim(False)
            _editandoRegistro = False
            ' Reloading shows the stored values, including the user names and dates, and resets
            ' the buttons.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
            ' Mostrar only controls the status-bar message; the save itself is the same either
            ' way.
            If Mostrar Then frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a pending settlement with everything added to its tabs.
    ''' </summary>
    Private Sub Excluir()
        Try
            ' Same guard as the button: a saved pending settlement and delete permission, unless
            ' CancelarAcertoFinanceiro has enabled the button.
            If Not btn_Excluir.Enabled OrElse Not IsGravado() Then Exit Sub
            If MsgBox("Confirma Exclusão do Acerto Financeiro " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Loading_Inicia(False)
            ' The tab rows are deleted first and the header last, all by the settlement code.
            ExcluirDadosAcerto(CLng(lbl_Cod.Text))
            Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO", "CD_ACERTO_FINANCEIRO = " & CLng(lbl_Cod.Text))
            Loading_Fim(False)
            Novo(False)
        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ExcluirDadosAcerto(codigo As Long)
        For Each tabela In {"TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS",
                            "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TROCO"}
            Deleta_Dados(tabela, "CD_ACERTO_FINANCEIRO = " & codigo)
        Next
    End Sub

#End Region

#Region "Validações"

    Private Function ValidarEntidade() As Boolean
        If Not IsNumeric(txtEntidade.Text) Then
            lblCliente.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtEntidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The error icon is set either way, but the result is True when no edit is active, so
            ' a missing code only counts as a failure during an edit.
            Return Not _editandoRegistro
        End If
        Dim valido = BuscaNomePesquisaSecundaria(txtEntidade.Text, "TBL_ENTIDADES", lblCliente, txtEntidade, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False)
        ' The cached client code follows only a code accepted by the lookup in TBL_ENTIDADES.
        If valido Then _codigoCliente = CInt(txtEntidade.Text)
        Return valido
    End Function

    Private Function ValidarFilial() As Boolean
        If Not IsNumeric(txtFilial.Text) Then
            lblFilial.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtFilial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Return Not _editandoRegistro
        End If
        ' The lookup is restricted to the current company, so a branch of another company is
        ' rejected.
        Dim valido = BuscaNomePesquisaSecundaria(txtFilial.Text, "TBL_EMPRESAS_FILIAIS", lblFilial, txtFilial, "DS_FILIAL", "CD_FILIAL", "CD_EMPRESA = " & Codigo_Empresa, True, False)
        If valido Then _codigoFilial = CInt(txtFilial.Text)
        Return valido
    End Function

    Private Function ValidarDataRecebimento() As Boolean
        ' A blank date takes the server's current date.
        If Trim(txtDataRecebimento.Text) = "" Then txtDataRecebimento.Text = Busca_DataHora_Servidor(1)
        ' When Format_Data rejects the text, the function returns before the error icon is
        ' cleared.
        If Not Format_Data(txtDataRecebimento, txtDataRecebimento.Text) Then Return False
        Provider_Erro(frm_Principal.ErrorProvider, txtDataRecebimento, "", ErrorIconAlignment.MiddleLeft)
        Return True
    End Function

    ''' <summary>
    ''' The advance must be zero or positive and may not exceed the client's advance balance.
    ''' </summary>
    Private Function ValidarAdiantamento() As Boolean
        Dim valor = ToDouble(txtAdiantamento.Text, 0)
        ' The box is rewritten in the standard number format, so text that isn't a number is shown
        ' as zero.
        txtAdiantamento.Text = Format(valor, "Standard")
        Dim mensagem As String = ""
        If valor < 0 Then
            mensagem = "O Valor do Adiantamento não pode ser Negativo."
        ElseIf valor > 0 AndAlso Not _usuarioPossuiPermissaoBaixarAdiantamento Then
            mensagem = "Usuário sem Permissão para Baixar Adiantamento."
        End If
        Provider_Erro(frm_Principal.ErrorProvider, txtAdiantamento, mensagem, ErrorIconAlignment.MiddleLeft)
        ' The summary's advance field mirrors the box immediately, before CarregarTotais runs.
        ed_valorAdiantamento.Text = txtAdiantamento.Text
        Return mensagem = ""
    End Function

#End Region

#Region "Pesquisas e Cadastros"

    Private Sub PesquisarEntidade()
        ' frm_Nome is set to this form's name while the search is open, as in Pesquisar.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        ' Only a confirmed choice replaces the code, which is then validated to fill in the name.
        If SelecionouRegistroPesquisa Then
            txtEntidade.Text = Codigo_Pesquisado
            ValidarEntidade()
        End If
    End Sub

    Private Sub PesquisarFilial()
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        If SelecionouRegistroPesquisa Then
            txtFilial.Text = Codigo_Pesquisado
            ValidarFilial()
        End If
    End Sub

    Private Sub ExibirFormularioCadastroClientes()
        ' Sets the same caller mark that CarregarFormulario checks, together with the current
        ' code, before the clients screen opens.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txtEntidade.Text) Then Codigo_Pesquisado = CLng(txtEntidade.Text)
        Call Get_Tela_Padrao(0)
    End Sub

    Private Sub ExibirFormularioCadastroFiliais()
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txtFilial.Text) Then Codigo_Pesquisado = CLng(txtFilial.Text)
        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    ''' <summary>
    ''' Shows the advances of the settlement's client, from which the advance to use is taken.
    ''' </summary>
    Private Sub ExibirFormularioAdiantamentoClientes()
        ' The advance can be chosen only while a pending settlement is being edited.
        If Not IsEditandoRegistro() Then Exit Sub
        frmAcertoFinanceiroPesquisaOperacaoAdiantamento.Icon = frm_Principal.Icon
        frmAcertoFinanceiroPesquisaOperacaoAdiantamento.ShowDialog()
        ' The dialog is disposed after it closes, so the next call gets a fresh instance.
        frmAcertoFinanceiroPesquisaOperacaoAdiantamento.Dispose()
        ' Totals are recomputed afterwards, because the advance box may have changed.
        CarregarTotais()
    End Sub

#End Region

#Region "Grids"

    ''' <summary>
    ''' Binds the rows of sql to grid and its navigator.
    ''' </summary>
    Private Sub CarregarDadosGrid(ByVal sql As String, ByVal grid As DataGridView, ByVal navegador As BindingNavigator)
        Dim ds As New DataSet
        ' Set_Data_Pesquisa fills a table named after the grid, and the BindingSource points at
        ' that same name, so the grid's name and the DataMember must agree.
        Set_Data_Pesquisa(sql, ds, grid.Name, 0)
        ' A new DataSet and BindingSource replace the previous binding on every load.
        Dim bs As New BindingSource With {.DataSource = ds, .DataMember = grid.Name}
        navegador.BindingSource = bs
        grid.DataSource = bs
    End Sub

    ''' <summary>
    ''' Paints red the rows whose days-late column is above zero.
    ''' </summary>
    Private Sub DestacarLinhasRegistrosAtrasados(ByVal grid As DataGridView, ByVal colunaDiasAtraso As String)
        For Each linha As DataGridViewRow In grid.Rows
            ' The column check lets this run on a grid whose query lacks the column; cells that
            ' aren't numeric are skipped.
            If grid.Columns.Contains(colunaDiasAtraso) AndAlso IsNumeric(linha.Cells(colunaDiasAtraso).Value) AndAlso CInt(linha.Cells(colunaDiasAtraso).Value) > 0 Then
                linha.DefaultCellStyle.ForeColor = Color.Red
            End If
        Next
    End Sub

    ''' <summary>
    ''' Totals come last because they sum the grids just loaded.
    ''' </summary>
    Private Sub CarregarGrids()
        CarregarGridTitulos()
        CarregarGridChequesReceber()
        CarregarGridChequesRecebidos()
        CarregarGridRecebimentos()
        CarregarGridTitulosTerceiros()
        CarregarTotais()
    End Sub

    Private Sub CarregarGridChequesReceber()
        Dim sql As New StringBuilder
        ' Each alias carries a suffix for its tab; SomarColuna, CodigoSelecionado and
        ' FinalizarAcertoFinanceiro find columns by these names, so renaming an alias breaks them.
        sql.Append("SELECT ACERTO.CD_ID AS CD_ID_CHEQUE_RECEBER, CHEQUES.CD_LANCAMENTO AS CD_LANCAMENTO_CHEQUE, CHEQUES.CD_FILIAL AS CD_FILIAL_CHEQUE, ")
        sql.Append("       CHEQUES.DS_ABREVIACAO_CARTEIRA AS DS_ABREVIACAO_CARTEIRA_CHEQUE, CHEQUES.DS_CARTEIRA AS DS_CARTEIRA_CHEQUE, CHEQUES.DT_EMISSAO AS DT_EMISSAO_CHEQUE, ")
        ' Days late counts the days since the good-for date and is zero for today or later; a
        ' cheque good for a date ten days ago shows 10 and is painted red below.
        sql.Append("       CHEQUES.DT_BOMPARA, CASE WHEN DATEDIFF(DAY, CHEQUES.DT_BOMPARA, GETDATE()) > 0 THEN DATEDIFF(DAY, CHEQUES.DT_BOMPARA, GETDATE()) ELSE 0 END AS NR_DIAS_ATRASO_CHEQUE, ")
        sql.Append("       CHEQUES.NR_DOCUMENTO AS NR_DOCUMENTO_CHEQUE, CHEQUES.CD_CLIENTE AS CD_CLIENTE_CHEQUE, CHEQUES.DS_CLIENTE AS DS_CLIENTE_CHEQUE, CHEQUES.DS_FANTASIA AS DS_FANTASIA_CHEQUE, ")
        sql.Append("       CHEQUES.DS_OBS AS DS_OBS_CHEQUE, CHEQUES.DS_SITUACAO AS DS_SITUACAO_CHEQUE, CHEQUES.VL_CHEQUE, ACERTO.VL_JUROS_MENSAL AS VL_JUROS_MENSAL_CHEQUE, ")
        sql.Append("       ACERTO.VL_MULTA_MENSAL AS VL_MULTA_MENSAL_CHEQUE, ACERTO.VL_SALDO_TOTAL AS VL_SALDO_TOTAL_CHEQUE, ACERTO.CD_OPERACAO ")
        sql.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES ACERTO ")
        ' The inner join keeps only cheques that the cheque view returns.
        sql.Append("JOIN SEL_FINANCEIRO_CHEQUES_RECEBIDOS_ACERTO_FINANCEIRO CHEQUES ON CHEQUES.CD_LANCAMENTO = ACERTO.CD_LANCAMENTO ")
        sql.Append("WHERE ACERTO.CD_ACERTO_FINANCEIRO = " & ToLong(lbl_Cod.Text, 0))
        CarregarDadosGrid(sql.ToString, dgvChequesReceber, navChequesReceber)
        DestacarLinhasRegistrosAtrasados(dgvChequesReceber, "NR_DIAS_ATRASO_CHEQUE")
    End Sub

    Private Sub CarregarGridChequesRecebidos()
        ' Received cheques come from the settlement's own table; the left join keeps a cheque
        ' whose client is missing.
        CarregarDadosGrid("SELECT ACERTO.CD_ID AS CD_ID_CHEQUE_RECEBIDO, ACERTO.NR_DOCUMENTO AS NR_DOCUMENTO_CHEQUE_RECEBIDO, ACERTO.DT_EMISSAO AS DT_EMISSAO_CHEQUE_RECEBIDO, " &
                          "ENTIDADE.DS_ENTIDADE AS DS_CLIENTE_CHEQUE_RECEBIDO, ACERTO.DS_OBS AS DS_OBS_CHEQUE_RECEBIDO, ACERTO.VL_CHEQUE AS VL_CHEQUE_RECEBIDO " &
                          "FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS ACERTO LEFT JOIN TBL_ENTIDADES ENTIDADE ON ENTIDADE.CD_ENTIDADE = ACERTO.CD_CLIENTE " &
                          "WHERE ACERTO.CD_ACERTO_FINANCEIRO = " & ToLong(lbl_Cod.Text, 0), dgvChequesRecebidos, navChequesRecebidos)
    End Sub

    Private Sub CarregarGridRecebimentos()
        ' VL_PAGAMENTO keeps its name here because CarregarTotais sums that column as the cash
        ' received.
        CarregarDadosGrid("SELECT ACERTO.CD_ID AS CD_ID_CONTA_CAIXA, CONTA.DS_CONTA_CORRENTE AS DS_CONTA_CORRENTE_RECEBIMENTO, HISTORICO.DS_HISTORICO AS DS_HISTORICO_RECEBIMENTO, " &
                          "MOEDA.DS_MOEDA AS DS_MOEDA_RECEBIMENTO, ACERTO.DS_OBS AS DS_OBS_RECEBIMENTO, ACERTO.VL_PAGAMENTO " &
                          "FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA ACERTO " &
                          "LEFT JOIN TBL_FINANCEIRO_CONTA_CORRENTE CONTA ON CONTA.CD_CONTA_CORRENTE = ACERTO.CD_CONTA_CORRENTE " &
                          "LEFT JOIN TBL_CONTABIL_HISTORICO HISTORICO ON HISTORICO.CD_HISTORICO = ACERTO.CD_HISTORICO " &
                          "LEFT JOIN TBL_FINANCEIRO_MOEDAS MOEDA ON MOEDA.CD_MOEDA = ACERTO.CD_MOEDA " &
                          "WHERE ACERTO.CD_ACERTO_FINANCEIRO = " & ToLong(lbl_Cod.Text, 0), dgvRecebimentos, navRecebimentos)
    End Sub

    Private Sub CarregarGridTitulosTerceiros()
        ' VL_TITULO_TERCEIRO is the column CarregarTotais sums as third-party titles received.
        CarregarDadosGrid("SELECT ACERTO.CD_ID AS CD_ID_TITULO_TERCEIRO, ACERTO.CD_FILIAL AS CD_FILIAL_TITULO_TERCEIRO, ACERTO.NR_DOCUMENTO AS NR_DOCUMENTO_TITULO_TERCEIRO, " &
                          "ACERTO.DT_EMISSAO AS DT_EMISSAO_TITULO_TERCEIRO, ENTIDADE.DS_ENTIDADE AS DS_CLIENTE_TITULO_TERCEIRO, ENTIDADE.DS_FANTASIA AS DS_FANTASIA_TITULO_TERCEIRO, " &
                          "ACERTO.DS_REFERENTE AS DS_REFERENTE_TITULO_TERCEIRO, ACERTO.DS_OBS AS DS_OBS_TITULO_TERCEIRO, ACERTO.VL_TITULO AS VL_TITULO_TERCEIRO " &
                          "FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS ACERTO LEFT JOIN TBL_ENTIDADES ENTIDADE ON ENTIDADE.CD_ENTIDADE = ACERTO.CD_CLIENTE " &
                          "WHERE ACERTO.CD_ACERTO_FINANCEIRO = " & ToLong(lbl_Cod.Text, 0), dgvTitulosTerceiros, navTitulosTerceiros)
    End Sub

    Private Function SomarColuna(grid As DataGridView, coluna As String) As Double
        Dim total As Double = 0
        ' A missing column counts as 0; cells that aren't numeric, such as nulls, are skipped.
        If Not grid.Columns.Contains(coluna) Then Return 0
        For Each linha As DataGridViewRow In grid.Rows
            If IsNumeric(linha.Cells(coluna).Value) Then total += CDbl(linha.Cells(coluna).Value)
        Next
        Return total
    End Function

    ''' <summary>
    ''' What is owed (titles and cheques to redeem, with interest and fines) against what was
    ''' received (cash, received cheques, third-party titles and the advance); the difference is the
    ''' change or the new advance.
    ''' </summary>
    Private Sub CarregarTotais()
        ' CarregarTotaisTitulos fills ed_valorTotalTitulos and the title interest and fine figures
        ' read below, so it must run first.
        CarregarTotaisTitulos()
        Dim valorCheques = SomarColuna(dgvChequesReceber, "VL_CHEQUE")
        _valorJurosChequesReceber = SomarColuna(dgvChequesReceber, "VL_JUROS_MENSAL_CHEQUE")
        _valorMultaChequesReceber = SomarColuna(dgvChequesReceber, "VL_MULTA_MENSAL_CHEQUE")
        ' Cheques owed add their interest and fine to the face value: 50.00 with 2.00 interest and
        ' 1.00 fine gives 53.00.
        Dim totalCheques = valorCheques + _valorJurosChequesReceber + _valorMultaChequesReceber
        ed_valorCheques.Text = Format(valorCheques, "Standard")
        ed_valorTotalCheques.Text = Format(totalCheques, "Standard")
        ed_valorJuros.Text = Format(_valorJurosTitulosReceber + _valorJurosChequesReceber, "Standard")
        ed_valorMultas.Text = Format(_valorMultaTitulosReceber + _valorMultaChequesReceber, "Standard")

        ' Continuing the example, titles of 100.00 plus those 53.00 give 153.00 owed.
        Dim totalReceber = ToDouble(ed_valorTotalTitulos.Text, 0) + totalCheques
        ed_valorTotalReceber.Text = Format(totalReceber, "Standard")

        Dim recebimentos = SomarColuna(dgvRecebimentos, "VL_PAGAMENTO")
        Dim chequesRecebidos = SomarColuna(dgvChequesRecebidos, "VL_CHEQUE_RECEBIDO")
        Dim titulosTerceiros = SomarColuna(dgvTitulosTerceiros, "VL_TITULO_TERCEIRO")
        Dim adiantamento = ToDouble(txtAdiantamento.Text, 0)
        ed_valorRecebimentos.Text = Format(recebimentos, "Standard")
        ed_valorChequesRecebidos.Text = Format(chequesRecebidos, "Standard")
        ed_valorTitulosTerceiros.Text = Format(titulosTerceiros, "Standard")
        ed_valorAdiantamento.Text = Format(adiantamento, "Standard")
        ' Example received: cash 100.00 + received cheques 30.00 + third-party titles 0 + advance
        ' 30.00 = 160.00.
        Dim totalRecebido = recebimentos + chequesRecebidos + titulosTerceiros + adiantamento
        ed_valorTotalRecebido.Text = Format(totalRecebido, "Standard")

        ' Rounded to cents: 160.00 − 153.00 = 7.00. A negative balance means the money received
        ' falls short, which AvancarStatus refuses unless the user may release sales on credit.
        Dim saldo = Math.Round(totalRecebido - totalReceber, 2)
        ed_valorSaldo.Text = Format(saldo, "Standard")
        ' The change already generated is read from the change table for this settlement.
        ed_valorTrocoGerado.Text = Format(retornarValorConsulta(Of Double)("SELECT ISNULL(SUM(VL_TROCO), 0) FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TROCO WHERE CD_ACERTO_FINANCEIRO = " & ToLong(lbl_Cod.Text, 0), 0, False), "Standard")
        ' Only the part of the balance not given back as change becomes new advance, and never
        ' less than zero: a balance of 7.00 with 5.00 of change gives 2.00, and a balance of
        ' −10.00 gives 0.00.
        ed_valorAdiantamentoGerado.Text = Format(Math.Max(0, saldo - ToDouble(ed_valorTrocoGerado.Text, 0)), "Standard")
    End Sub

#End Region

#Region "Abas"

    ''' <summary>
    ''' Opens a tab's detail form for the row id (0 adds a new row), then reloads the tab.
    ''' </summary>
    Private Sub AbrirDetalhe(formulario As Form, codigo As Long, recarregar As Action)
        ' Rows can only belong to a saved settlement, so nothing opens before the first save.
        If Not IsGravado() Then Exit Sub
        ' Codigo_Pesquisado carries the row id into the modal form, and the Adicionar methods pass
        ' 0.
        Variaveis.Codigo_Pesquisado = codigo
        formulario.Icon = frm_Principal.Icon
        formulario.ShowDialog()
        ' Disposed after closing, so the next open starts from a fresh form.
        formulario.Dispose()
        Loading_Inicia(False)
        ' The caller's loader refreshes only its own tab; the totals and buttons follow.
        recarregar()
        CarregarTotais()
        Loading_Fim(False)
        ControlarBotoes()
    End Sub

    Private Function CodigoSelecionado(grid As DataGridView, coluna As String) As Long
        If grid.SelectedRows.Count <> 1 Then Return 0
        ' An empty or non-numeric id gives 0, which the callers treat as no selection.
        Return ToLong(Convert.ToString(grid.SelectedRows(0).Cells(coluna).Value), 0)
    End Function

    Private Sub ExcluirSelecionados(grid As DataGridView, coluna As String, tabela As String, recarregar As Action)
        If grid.SelectedRows.Count = 0 OrElse Not IsEditandoRegistro() Then Exit Sub
        If MsgBox(If(grid.SelectedRows.Count = 1, "Confirma Exclusão do Registro?", "Confirma Exclusão dos Registros?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        For Each linha As DataGridViewRow In grid.SelectedRows
            ' Each delete is limited by both the row id and the settlement code, so rows of other
            ' settlements are not affected.
            Deleta_Dados(tabela, String.Format("CD_ID = {0} AND CD_ACERTO_FINANCEIRO = {1}", ToLong(Convert.ToString(linha.Cells(coluna).Value), 0), CLng(lbl_Cod.Text)))
        Next
        Loading_Inicia(False)
        recarregar()
        CarregarTotais()
        Loading_Fim(False)
        ControlarBotoes()
    End Sub

    Private Sub EditarChequeReceber()
        Dim codigo = CodigoSelecionado(dgvChequesReceber, "CD_ID_CHEQUE_RECEBER")
        If codigo > 0 Then AbrirDetalhe(frmAcertoFinanceiroChequesReceber, codigo, AddressOf CarregarGridChequesReceber)
    End Sub

    Private Sub ExcluirChequeReceber()
        ExcluirSelecionados(dgvChequesReceber, "CD_ID_CHEQUE_RECEBER", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES", AddressOf CarregarGridChequesReceber)
    End Sub

    Private Sub AdicionarChequeRecebido()
        ' A new row opens the detail form with id 0, and only while a pending settlement is being
        ' edited.
        If IsEditandoRegistro() Then AbrirDetalhe(frmAcertoFinanceiroChequesRecebidos, 0, AddressOf CarregarGridChequesRecebidos)
    End Sub

    Private Sub EditarChequeRecebido()
        Dim codigo = CodigoSelecionado(dgvChequesRecebidos, "CD_ID_CHEQUE_RECEBIDO")
        ' Edits aren't gated by IsEditandoRegistro here; the edit button itself is enabled only in
        ' that state.
        If codigo > 0 Then AbrirDetalhe(frmAcertoFinanceiroChequesRecebidos, codigo, AddressOf CarregarGridChequesRecebidos)
    End Sub

    Private Sub ExcluirChequeRecebido()
        ExcluirSelecionados(dgvChequesRecebidos, "CD_ID_CHEQUE_RECEBIDO", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS", AddressOf CarregarGridChequesRecebidos)
    End Sub

    Private Sub AdicionarContaCaixa()
        If IsEditandoRegistro() Then AbrirDetalhe(frmAcertoFinanceiroContaCaixa, 0, AddressOf CarregarGridRecebimentos)
    End Sub

    Private Sub EditarContaCaixa()
        Dim codigo = CodigoSelecionado(dgvRecebimentos, "CD_ID_CONTA_CAIXA")
        If codigo > 0 Then AbrirDetalhe(frmAcertoFinanceiroContaCaixa, codigo, AddressOf CarregarGridRecebimentos)
    End Sub

    Private Sub ExcluirCaixaConta()
        ExcluirSelecionados(dgvRecebimentos, "CD_ID_CONTA_CAIXA", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA", AddressOf CarregarGridRecebimentos)
    End Sub

    Private Sub AdicionarTitulosTerceiros()
        If IsEditandoRegistro() Then AbrirDetalhe(frmAcertoFinanceiroTitulosTerceiros, 0, AddressOf CarregarGridTitulosTerceiros)
    End Sub

    Private Sub EditarTituloTerceiro()
        Dim codigo = CodigoSelecionado(dgvTitulosTerceiros, "CD_ID_TITULO_TERCEIRO")
        If codigo > 0 Then AbrirDetalhe(frmAcertoFinanceiroTitulosTerceiros, codigo, AddressOf CarregarGridTitulosTerceiros)
    End Sub

    Private Sub ExcluirTituloTerceiro()
        If dgvTitulosTerceiros.SelectedRows.Count = 0 OrElse Not IsEditandoRegistro() Then Exit Sub
        For Each linha As DataGridViewRow In dgvTitulosTerceiros.SelectedRows
            ' The installments of each selected third-party title are removed by the title's id
            ' before the titles themselves.
            Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS", "CD_TITULO_TERCEIRO = " & ToLong(Convert.ToString(linha.Cells("CD_ID_TITULO_TERCEIRO").Value), 0))
        Next
        ExcluirSelecionados(dgvTitulosTerceiros, "CD_ID_TITULO_TERCEIRO", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS", AddressOf CarregarGridTitulosTerceiros)
    End Sub

#End Region

#Region "Status"

    Private Sub GravarStatus(status As Integer)
        ' The placeholders take the values in order: status, updating user, settlement code, all
        ' sent as doubles.
        ExecutarComandoAcerto("UPDATE TBL_FINANCEIRO_ACERTO_FINANCEIRO SET NR_STATUS = ?, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_ACERTO_FINANCEIRO = ?", status, CDbl(Codigo_Usuario), CDbl(lbl_Cod.Text))
        Codigo_Pesquisado = CLng(lbl_Cod.Text)
        ' Reloading reads the new status back, so _statusAtual and the buttons follow the
        ' database.
        Localizar()
    End Sub

    Private Sub ExecutarComandoAcerto(sql As String, ParamArray valores() As Double)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = ConexaoBd.CnBanco
        cmd.CommandType = CommandTypeEnum.adCmdText
        cmd.CommandText = sql
        ' The parameters are unnamed and appended in order, so the values must be passed in the
        ' order of the ? placeholders.
        For Each valor In valores
            cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, , valor))
        Next
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Pendente goes to Aguardando Finalização once what was received covers what is owed; from
    ''' there, finalizing settles everything the settlement holds.
    ''' </summary>
    Private Sub AvancarStatus()
        Try
            ' A status change needs a saved settlement with no edit in progress, because unsaved
            ' changes are not part of the stored row.
            If Not IsGravado() OrElse _editandoRegistro Then Exit Sub
            ' Totals are recomputed first so the checks below use the current grid sums.
            CarregarTotais()
            Select Case _statusAtual
                Case STATUS_PENDENTE
                    ' A settlement with nothing owed can't advance.
                    If ToDouble(ed_valorTotalReceber.Text, 0) <= 0 Then
                        MsgBox("Nenhum Título ou Cheque Adicionado ao Acerto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    ' Example: 153.00 owed and 140.00 received give a balance of −13.00, which
                    ' stops here unless the user may release sales on credit; a zero or positive
                    ' balance passes.
                    If ToDouble(ed_valorSaldo.Text, 0) < 0 AndAlso Not _usuarioPossuiPermissaoLiberarVendasAPrazo Then
                        MsgBox("O Valor Recebido não Cobre o Valor do Acerto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    GravarStatus(STATUS_AGUARDANDO_FINALIZACAO)
                Case STATUS_AGUARDANDO_FINALIZACAO
                    If Not _usuarioPossuiPermissaoFinalizarAcertoFinanceiro Then
                        MsgBox("Usuário sem Permissão para Finalizar o Acerto Financeiro.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    If MsgBox("Confirma a Finalização do Acerto Financeiro " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                    Loading_Inicia(False)
                    ' If finalizing raises an error, the catch ends the loading and the status is
                    ' not written, so the settlement stays awaiting finalization.
                    FinalizarAcertoFinanceiro()
                    Loading_Fim(False)
                    ' The finalized status is written only after every posting has completed.
                    GravarStatus(STATUS_FINALIZADO)
            End Select
        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub VoltarStatus()
        If _statusAtual = STATUS_AGUARDANDO_FINALIZACAO Then GravarStatus(STATUS_PENDENTE)
    End Sub

    ''' <summary>
    ''' A pending settlement is deleted; a finalized one can not be cancelled here.
    ''' </summary>
    Private Sub CancelarAcertoFinanceiro()
        ' Without cancel permission the call does nothing and shows no message.
        If Not _usuarioPossuiPermissaoCancelarAcertoFinanceiro Then Exit Sub
        If _statusAtual = STATUS_FINALIZADO Then
            MsgBox("Acerto Financeiro Finalizado não pode ser Cancelado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        ' A settlement awaiting finalization is first put back to pending; if the delete is then
        ' declined, it stays pending.
        If _statusAtual = STATUS_AGUARDANDO_FINALIZACAO Then GravarStatus(STATUS_PENDENTE)
        ' Enabling the button lets Excluir's guard pass even when ControlarBotoes left it off;
        ' Excluir still asks for confirmation.
        btn_Excluir.Enabled = True
        Excluir()
    End Sub

    ''' <summary>
    ''' Settles the titles with the received cash account, redeems the cheques and posts the
    ''' advance used.
    ''' </summary>
    Private Sub FinalizarAcertoFinanceiro()
        Dim contaCorrente = ObterContaCorrenteRecebimento()
        ' For Pagamento the _CP suffix selects the paying defaults, and for Recebimento the plain
        ' columns are read; a missing configuration gives 0.
        Dim historico = retornarValorConsulta(Of Integer)(String.Format("SELECT ISNULL(CD_HISTORICO_PADRAO{0}, 0) FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {1} AND CD_EMPRESA = {2}", If(operacaoAtual = TipoOperacao.Recebimento, "", "_CP"), _codigoFilial, Codigo_Empresa), 0, False)
        Dim moeda = retornarValorConsulta(Of Integer)(String.Format("SELECT ISNULL(CD_MOEDA_PADRAO{0}, 0) FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {1} AND CD_EMPRESA = {2}", If(operacaoAtual = TipoOperacao.Recebimento, "", "_CP"), _codigoFilial, Codigo_Empresa), 0, False)

        Dim baixas As New List(Of TituloBaixa)
        ' Each title row becomes one write-off of its installment for the balance shown, carrying
        ' the row's discount, interest, fine and other values; a row whose installment isn't found
        ' is skipped.
        For Each linha As DataGridViewRow In dgvTitulos.Rows
            Dim parcela = ToLong(Convert.ToString(linha.Cells("_CD_ID_PARCELA").Value), 0)
            Dim dados = RepositorioParcela(parcela)
            If dados Is Nothing Then Continue For
            ' CodigoConvenio stays Nothing when the installment has no agreement, and the exchange
            ' rate is fixed at 1.
            baixas.Add(New TituloBaixa With {
                .CodigoLancamento = CInt(dados("CD_LANCAMENTO")), .NumeroParcela = CInt(dados("NR_PARCELA")),
                .CodigoConvenio = If(IsDBNull(dados("CD_CONVENIO")), CType(Nothing, Integer?), CInt(dados("CD_CONVENIO"))),
                .CodigoContaCorrente = contaCorrente, .CodigoHistorico = historico, .CodigoMoeda = moeda, .ValorCotacao = 1,
                .Observacoes = "Acerto Financeiro " & lbl_Cod.Text,
                .ValorPagamento = CDec(ToDouble(Convert.ToString(linha.Cells("VL_SALDO").Value), 0)),
                .ValorDesconto = CDec(ToDouble(Convert.ToString(linha.Cells("VL_DESCONTO").Value), 0)),
                .ValorJurosMensal = CDec(ToDouble(Convert.ToString(linha.Cells("VL_JUROS_MENSAL").Value), 0)),
                .ValorMultaMensal = CDec(ToDouble(Convert.ToString(linha.Cells("VL_MULTA_MENSAL").Value), 0)),
                .ValorOutrasDeducoes = CDec(ToDouble(Convert.ToString(linha.Cells("_VL_OUTRAS_DEDUCOES").Value), 0)),
                .ValorOutrosAcrescimos = CDec(ToDouble(Convert.ToString(linha.Cells("_VL_OUTROS_ACRESCIMOS").Value), 0))})
        Next
        ' All titles are written off in a single call, made only when there is at least one.
        If baixas.Count > 0 Then BaixarTitulos(baixas)

        Dim cheques As New List(Of ChequeMovimentacao)
        ' Each cheque to redeem is entered into the same account and history used for the titles.
        For Each linha As DataGridViewRow In dgvChequesReceber.Rows
            cheques.Add(New ChequeMovimentacao With {.CodigoLancamento = CInt(ToLong(Convert.ToString(linha.Cells("CD_LANCAMENTO_CHEQUE").Value), 0)),
                                                     .CodigoContaCorrenteEntrada = contaCorrente, .CodigoHistorico = historico})
        Next
        If cheques.Count > 0 Then BaixarResgateCheques(cheques)

        ' The advance used is taken out against the first settled title.
        If ToDouble(txtAdiantamento.Text, 0) > 0 AndAlso baixas.Count > 0 Then
            ' The whole value of the advance box is taken out; with no title written off, no
            ' advance is posted even if the box is positive.
            GerarBaixasAdiantamento(New List(Of LancamentoAdiantamento) From {
                New LancamentoAdiantamento With {.CodigoLancamento = baixas(0).CodigoLancamento, .Referente = "Acerto Financeiro " & lbl_Cod.Text, .ValorSaida = CDec(ToDouble(txtAdiantamento.Text, 0))}})
        End If
    End Sub

    Private Function RepositorioParcela(codigoParcela As Long) As DataRow
        Dim ds As New DataSet
        ' The lookup reads receivable or payable installments, depending on the operation, by
        ' installment id.
        Set_Data_Pesquisa(String.Format("SELECT CD_LANCAMENTO, NR_PARCELA, CD_CONVENIO FROM {0} WHERE CD_ID = {1}", If(operacaoAtual = TipoOperacao.Recebimento, "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS"), codigoParcela), ds, "PARCELA", 0)
        ' Returns Nothing when the id matches no row, and FinalizarAcertoFinanceiro skips those
        ' rows.
        Return If(ds.Tables("PARCELA").Rows.Count > 0, ds.Tables("PARCELA").Rows(0), Nothing)
    End Function

    ''' <summary>
    ''' The account of the first cash entry of the settlement, else the branch's default receiving
    ''' (or paying) account.
    ''' </summary>
    Private Function ObterContaCorrenteRecebimento() As Integer
        ' The cash entry with the lowest id gives the account; a settlement without cash entries
        ' gives 0.
        Dim conta = retornarValorConsulta(Of Integer)("SELECT TOP 1 CD_CONTA_CORRENTE FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA WHERE CD_ACERTO_FINANCEIRO = " & ToLong(lbl_Cod.Text, 0) & " ORDER BY CD_ID", 0, False)
        If conta > 0 Then Return conta
        ' Falls back to the branch's default account, using the _CP column for Pagamento; the
        ' result is 0 when the configuration lacks it.
        Return retornarValorConsulta(Of Integer)(String.Format("SELECT ISNULL(CD_CONTA_CORRENTE_PADRAO{0}, 0) FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {1} AND CD_EMPRESA = {2}", If(operacaoAtual = TipoOperacao.Recebimento, "", "_CP"), _codigoFilial, Codigo_Empresa), 0, False)
    End Function

#End Region

End Class
