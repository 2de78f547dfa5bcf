' Edits one row of TBL_ATIVIDADE_FEDERAL (description, margin percentage and three optional codes)
' through ADODB recordsets on the shared connection CnBanco. Most toolbar buttons do not act
' directly: they send their configured shortcut key with SendKeys, and the form's KeyDown handler
' dispatches to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio. Controla_Botoes
' holds the screen state: mode 1 prepares a blank record, mode 3 unlocks a loaded one for editing,
' and mode 4 locks the screen after a load or save and writes the change log. Gravar saves through
' TbOrigem and then reloads through Localizar, which reads the key from the shared
' Codigo_Pesquisado and resets it to zero. TbPermissoes is filled at Load and must be open before
' the other routines run, because they read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags.
Imports System.ComponentModel
Imports ADODB

Public Class frm_Atividade_Federal
    ''' <summary>
    ''' Holds the record on screen. After Localizar it stays open on that row, so Gravar can update
    ''' it in place. For a new row Gravar reopens it on key 0 and calls AddNew.
    ''' </summary>
    Dim TbOrigem As New Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario at Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags decide
    ''' which buttons are enabled and which prompts appear across the form.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Screen snapshots for the change log. Controla_Botoes(4) takes a new snapshot and logs it
    ''' against the previous one when that has more than one element. The new snapshot then becomes
    ''' the previous one. Mode 1 shrinks both back to one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Borrows icons from the main form's image list by fixed index. An index missing from that
    ''' list raises an error, which the catch reports, and any buttons after it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central screen-state switch: Comando 1 is a new record, 3 is edit, and 4 is after a save or
    ''' search. Any other value only sets the status text. A user with none of the three permissions
    ''' always gets a locked screen, whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the work that follows.
            Application.DoEvents()

            'Sem Acesso Seta Campos.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                ' Jumps past the Select so no mode can re-enable fields for a read-only user,
                ' while the status still returns to "Pronto.".
                GoTo Mensagem
            End If

            Select Case Comando
                'Habilita/Desabilita Campos.
                Case 1 'Novo.
                    'Chama Rotina Trata Campos.
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        ' On an unsaved record Excluir only asks to abandon the entry, because
                        ' lbl_Cod is not numeric yet.
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    'Prepara Dados Para Gravar no "Log / Histórico de Alterações".
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    ' Only a suggestion for display. Gravar takes the real key from the recordset
                    ' after Update, and txt_Codigo_Validating treats a typed code as a search.
                    txt_Codigo.Text = Busca_MaxItem("CD_ATIVIDADE_FEDERAL", "TBL_ATIVIDADE_FEDERAL", "")

                    Call Formata_Campos()
                    'Limpa Erro Provider
                    frm_Principal.ErrorProvider.Clear()
                Case 3 'Editar
                    ' Without X_ALTERAR nothing changes here, so the buttons keep their mode-4
                    ' state.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True
                    End If
                Case 4 'Após Gravar ou Pesquisar
                    ' Mode 4 leaves the user in view mode: only Novo and Editar can be enabled,
                    ' depending on permissions, and Salvar, Excluir and Cancelar are turned off.
                    Call Habilita_Campo(2, Me)
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If
                    btn_Salvar.Enabled = False
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False
                    'Limpa Erro Provider
                    frm_Principal.ErrorProvider.Clear()
                    'Formata Campos
                    Call Formata_Campos()
                    'Aciona Rotina de Log / Histórico de Alterações.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' A length above 1 means an earlier load left a baseline. For example, loading
                    ' a record sets the baseline, editing keeps it (mode 3 does not reset it), and
                    ' the save's reload then logs the differences under lbl_Cod.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_ATIVIDADE_FEDERAL", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The snapshot just taken becomes the baseline for the next mode-4 call.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

Mensagem:
            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current record. An unsaved new record is saved first, and printing is abandoned
    ''' if that save produced no numeric code. A record in edit mode (Editar disabled) offers to
    ''' save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                ' Gravar fills lbl_Cod only after a successful Update, so a failed validation or
                ' save stops here.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' Editar is disabled while a record is being edited, so this combination means
                ' there may be unsaved changes.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    'Confirma Gravação?
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Restricts the report to the record on screen through the shared
            ' Ds_Formula_Relatorio. For example, code 12 gives
            ' "{SEL_ATIVIDADE_FEDERAL.CD_ATIVIDADE_FEDERAL} = 12".
            Ds_Formula_Relatorio = "{SEL_ATIVIDADE_FEDERAL.CD_ATIVIDADE_FEDERAL} = " + lbl_Cod.Text

            Call Centra_Relatorio("rel_Origem.lay", "RELAÇÃO DE ORIGENS CADASTRADAS.", "Relatório de Origens Cadastradas", Nothing, "", 0)
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Editar is enabled only in mode 4 with X_ALTERAR, so this guard stops edits on unsaved
    ''' records, for users without that permission, and on repeated presses.
    ''' </summary>
    Private Sub Alterar()
        Try
            'Troca o Estado de Enable do Botão.
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            Call Controla_Botoes(3)
            ' Focus goes to the first field only when Habilita_Campo left it enabled.
            If txt_Atividade.Enabled Then
                txt_Atividade.Focus()
            End If

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A saved record is reloaded from the database, and an unsaved one is reset
    ''' through Type_Cast and mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar reads the shared Codigo_Pesquisado, so it must be set before the call.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved record after confirmation, with No as the default button. For an unsaved
    ''' record it only asks whether to abandon the entry. Either way the form then starts a new
    ''' record through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            'Confirma Exclusão?
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A numeric lbl_Cod means the record exists in the table.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Excluir a Origem : " + txt_Atividade.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                'Abre Progress Bar.
                Call Loading_Inicia(False)

                'Deleta Principal.
                Call Deleta_Dados("TBL_ATIVIDADE_FEDERAL",
                                    "(CD_ATIVIDADE_FEDERAL = " + lbl_Cod.Text + ")")
            Else
                'Cancela Cadastro?
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            'Ativa Rotina de Novo.
            Call Novo(2)

            ' Habilita_Campo in mode 1 may leave the field disabled for users without X_INCLUIR,
            ' so focus is moved only when it is enabled.
            If txt_Atividade.Enabled = True Then
                txt_Atividade.Focus()
            End If

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, writes the screen into TbOrigem and reloads the saved row. Only the final
    ''' Localizar, through Controla_Botoes(4), disables Salvar. Callers therefore detect a failure
    ''' when btn_Salvar is still enabled or lbl_Cod is still not numeric.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim SQL As String

        Try
            ' Salvar is enabled only in new or edit mode, so the save shortcut does nothing in
            ' view mode.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            'Teste para não dar erro ao sair da rotina sem sair do último controle populado.
            SendKeys.Send("{TAB}")

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Formata os Campos
            Call Formata_Campos()

            'Valida Campos Obrigatorios.
            If Trim(txt_Atividade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "Nome da Atividade Econômica é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Verifica Provider de Erros Depois da Validação dos Campos.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                'Seta Foco para Primeiro Controle com Erro.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            'Abre Progress Bar.
            Call Loading_Inicia(False)

            'Grava Informações da Atividade
            With TbOrigem
                SQL = ""
                ' State 0 is a closed recordset, either never opened or closed by Novo(2). It is
                ' opened filtered on key 0 so its columns are ready for AddNew. When lbl_Cod is
                ' numeric, the open recordset is the row Localizar read, and that row is updated
                ' in place.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_ATIVIDADE_FEDERAL WHERE (CD_ATIVIDADE_FEDERAL = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                Else
                    ' An open recordset with a non-numeric lbl_Cod still holds a row from an
                    ' earlier search, for example after Cancelar back to a new record. It is
                    ' reopened on key 0 so that row is not overwritten.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .Close()
                        SQL = "SELECT * FROM DBO.TBL_ATIVIDADE_FEDERAL WHERE (CD_ATIVIDADE_FEDERAL = 0)"
                        .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    End If
                End If

                'Verifica Se é a Primeira Gravação.
                If Not IsNumeric(lbl_Cod.Text) Then
                    ' CD_USUARIO is set only when the row is inserted, while CD_USUARIOAT below is
                    ' rewritten on every save.
                    .AddNew()
                    'Atribuí Status.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                'Atribuí Status.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_ATIVIDADE_FEDERAL").Value = txt_Atividade.Text
                ' Formata_Campos has already replaced non-numeric text with 0 and formatted it to
                ' two decimals, so CDbl gets a formatted number.
                .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value = CDbl(txt_PrMVA.Text)
                ' A blank code is stored as NULL instead of an empty string. The same rule applies
                ' to the next two codes.
                If Trim(txt_CNAE.Text) <> "" Then
                    .Fields("NR_CNAE").Value = txt_CNAE.Text
                Else
                    .Fields("NR_CNAE").Value = DBNull.Value
                End If
                If Trim(txt_CNAE_PMF.Text) <> "" Then
                    .Fields("NR_CNAE_PMF").Value = txt_CNAE_PMF.Text
                Else
                    .Fields("NR_CNAE_PMF").Value = DBNull.Value
                End If
                If Trim(txt_CNAE_ANP.Text) <> "" Then
                    .Fields("NR_CNAE_ANP").Value = txt_CNAE_ANP.Text
                Else
                    .Fields("NR_CNAE_ANP").Value = DBNull.Value
                End If
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' If Update fails, lbl_Cod stays non-numeric and the catch below cancels the
                ' pending change, so the form stays in new mode.
                .Update()
            End With

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Not IsNumeric(lbl_Cod.Text) Then
                ' For a new row, the key read back from the saved recordset becomes the form's
                ' key.
                lbl_Cod.Text = TbOrigem.Fields("CD_ATIVIDADE_FEDERAL").Value
            End If

            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading re-reads the record through the view and calls Controla_Botoes(4), which
            ' locks the screen, disables Salvar and writes the change log.
            Call Localizar()

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cancels the pending AddNew or edit only when the recordset is open (State 1) and on
            ' a row, so the next attempt does not start from a half-filled buffer.
            If TbOrigem.State = 1 AndAlso Not TbOrigem.BOF AndAlso Not TbOrigem.EOF Then TbOrigem.CancelUpdate()

            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado into the controls. Zero means there is
    ''' nothing to load. The value is reset to 0 right after the query, so a later call without a
    ''' new search does nothing.
    ''' </summary>
    Private Sub Localizar()
        Dim SQL As String

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Each field below is assigned only when its column holds a value. For null columns,
            ' whatever Type_Cast leaves in the control stays on screen.
            Call Type_Cast(Me)

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            'Abre Progress Bar.
            Call Loading_Inicia(False)

            'Monta a SQL.
            With TbOrigem
                SQL = ""
                'Sql Originais.
                If TbOrigem.State = 1 Then
                    ' Closing first lets the same recordset object be reopened on the new key.
                    .Close()
                End If
                ' Reads the view, which also supplies DS_LOGIN and DS_LOGINAT. The dynamic,
                ' pessimistically locked result stays open for Gravar to update.
                SQL = "SELECT * FROM DBO.SEL_ATIVIDADE_FEDERAL WHERE (CD_ATIVIDADE_FEDERAL = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' If no row matches, reading a field at EOF raises an ADO error that goes to the
                ' catch. Codigo_Pesquisado has already been reset by then.
                If IsNumeric(.Fields("CD_ATIVIDADE_FEDERAL").Value) Then
                    lbl_Cod.Text = .Fields("CD_ATIVIDADE_FEDERAL").Value
                End If
                If IsNumeric(.Fields("CD_ATIVIDADE_FEDERAL").Value) Then
                    txt_Codigo.Text = .Fields("CD_ATIVIDADE_FEDERAL").Value
                End If
                If IsNumeric(.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) Then
                    txt_PrMVA.Text = .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                End If
                If Not IsDBNull(.Fields("DS_ATIVIDADE_FEDERAL").Value) Then
                    txt_Atividade.Text = .Fields("DS_ATIVIDADE_FEDERAL").Value
                End If
                If Not IsDBNull(.Fields("NR_CNAE").Value) Then
                    txt_CNAE.Text = .Fields("NR_CNAE").Value
                End If
                If Not IsDBNull(.Fields("NR_CNAE_PMF").Value) Then
                    txt_CNAE_PMF.Text = .Fields("NR_CNAE_PMF").Value
                End If
                If Not IsDBNull(.Fields("NR_CNAE_ANP").Value) Then
                    txt_CNAE_ANP.Text = .Fields("NR_CNAE_ANP").Value
                End If
                ' The IsDate guards keep a null date column from being written to the label.
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
            End With

            ' txt_DescCampo records the focused control's loaded text. The Validating handlers
            ' compare against it and skip their checks when nothing changed.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Switches to view mode, which also takes the change-log snapshot of the values just
            ' loaded.
            Call Controla_Botoes(4)
            Call Formata_Campos()
            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's new command: it needs Novo enabled and, while a record is being
    ''' edited, offers to save it first. Comando 2 comes from Excluir and also closes TbOrigem. Any
    ''' other value goes straight to clearing the screen.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' Editar is disabled only while a record is new or being edited, which is when
                ' unsaved changes may exist.
                If btn_Editar.Enabled = False Then
                    'Confirma Gravação?
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Gravar leaves Salvar enabled when validation or saving failed, so the
                        ' user stays on the unsaved record instead of losing it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            'Fecha Tabela Origem.
            If Comando = 2 Then
                If TbOrigem.State = 1 Then TbOrigem.Close()
            End If

            Call Type_Cast(Me)
            ' Mode 1 enables the fields when the user has X_INCLUIR and suggests the next code.
            Call Controla_Botoes(1)

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes txt_PrMVA. Non-numeric text, including empty text, becomes 0. Format "Standard"
    ''' then shows two decimals with thousands separators in the current culture; for example,
    ''' 1234.567 becomes 1,234.57 under en-US.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_PrMVA.Text) Then
                ' The numeric 0 is converted to the text "0", so the Format call below always
                ' receives a number.
                txt_PrMVA.Text = 0
            End If
            txt_PrMVA.Text = Format(txt_PrMVA.Text, "Standard")

            'Status do controle de Menus.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after FormClosing has accepted the close. It releases both recordsets and hands the
    ''' form to Libera_Form.
    ''' </summary>
    Private Sub frm_Atividade_Federal_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Fecha Tabela Origem.
            If TbOrigem.State = 1 Then
                TbOrigem.Close()
            End If
            TbOrigem = Nothing

            'Fecha Tabela Permissões.
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            '# Libera Formulário.
            Call Libera_Form(Me)
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The single dispatcher for every command, whether from a shortcut key or from a toolbar click
    ''' replayed with SendKeys. Each branch fires only when Shift is not held, and each exits right
    ''' after its routine.
    ''' </summary>
    Private Sub frm_Atividade_Federal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Atividade.Enabled = True Then
                    txt_Atividade.Focus()
                End If
                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before searching, a record being edited that Verifica_Localizar accepts gets a
                ' save prompt. If the user declines, the error icons are cleared so they do not
                ' block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_ATIVIDADE_FEDERAL", "CD_ATIVIDADE_FEDERAL", 0) = True Then
                        'Confirma Gravação?
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' An error icon still present, for example from a failed save, cancels the search
                ' and keeps the user on the current record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' Tags the caller for the search form, which is opened with this form's name.
                frm_Nome = Me.Name + "_Atividade_Federal"
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Atividade_Federal", False, False)
                ' The search form is expected to leave the chosen key in Codigo_Pesquisado. If it
                ' leaves 0, Localizar returns without changing the screen.
                Call Localizar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                'Callback La Funcoes Externas.
                e.Handled = False
                Call Relatorio()
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                'Callback La Funcoes Externas.
                e.Handled = False
                Call Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                'Callback La Funcoes Externas.
                e.Handled = False
                Call Excluir()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                'Callback La Funcoes Externas.
                e.Handled = False
                ' Focus is moved before Cancelar, so the field that had focus runs its own
                ' Validating first.
                If txt_Atividade.Enabled = True Then
                    txt_Atividade.Focus()
                End If
                Call Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                'Callback La Funcoes Externas.
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ATIVIDADE_FEDERAL", "SEL_ATIVIDADE_FEDERAL")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                'Callback La Funcoes Externas.
                'Chama Programação da Rotina no Evento Closing.
                e.Handled = False
                ' Closing goes through FormClosing, which may ask to save or may cancel the close.
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Atividade_Federal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            '# Tratamento do Enter / Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Atividade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atividade.GotFocus
        '# Tratamento de Foco.
        Call ComFocus(Me, txt_Atividade, "Nome da Atividade Econômica.", 0)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by what Letras returns for it.
    ''' </summary>
    Private Sub txt_Atividade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Atividade.KeyPress
        '# Tratamento de Letras.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Atividade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atividade.LostFocus
        '# Tratamento sem Foco.
        Call SemFocus(Me, txt_Atividade, 1)
    End Sub

    ''' <summary>
    ''' Skips when the text still equals txt_DescCampo, so leaving an unchanged field does not
    ''' change its error icon. An empty message removes the icon.
    ''' </summary>
    Private Sub txt_Atividade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Atividade.Validating
        Try
            If txt_Atividade.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Atividade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "Nome da Atividade Econômica é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks replay the configured shortcut so KeyDown handles clicks and keys the same way.
    ''' Busca_Descricao_Tecla supplies the key name inside SendKeys braces.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the search command records the calling form in frm_Chamou before the key is
            ' replayed.
            frm_Chamou = Me.Name
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            'Callback La Funcoes Externas.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opened this form with frm_Nome "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded. This runs after Load has already started a blank
    ''' record.
    ''' </summary>
    Private Sub frm_Atividade_Federal_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes. The recordset's connection and cursor location must also be set before Gravar
    ''' or Localizar open it.
    ''' </summary>
    Private Sub frm_Atividade_Federal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            '# Carrega Imagens
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            '# Estado Inicial do Objeto Recordset
            TbOrigem.ActiveConnection = CnBanco
            ' A client-side cursor on the shared connection. It is in place before any Open,
            ' because the later Open calls do not pass a connection.
            TbOrigem.CursorLocation = CursorLocationEnum.adUseClient

            'Aciona Rotina de Novo
            Call Novo(0)
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with X_Alterar get the unsaved-record prompt. While a record is new or being
    ''' edited, Cancel keeps the form open, Yes saves and No discards. The close is then cancelled
    ''' whenever error icons remain, so a failed save also keeps the form open.
    ''' </summary>
    Private Sub frm_Atividade_Federal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            'Aciona Rotina de Gravação
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            'Limpa Erros
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the parent MDI form is closing and the user chose No, the
                                ' form is disposed right away.
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Runs after any of the choices above, so a save that left error icons blocks the
                ' close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_CNAE_ANP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CNAE_ANP.GotFocus
        ' The text is the prompt given to ComFocus for this field.
        Call ComFocus(Me, txt_CNAE_ANP, "Código de Instalação ANP.", 0)
    End Sub

    Private Sub txt_CNAE_ANP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CNAE_ANP.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CNAE_ANP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CNAE_ANP.LostFocus
        Call SemFocus(Me, txt_CNAE_ANP, 1)
    End Sub

    ''' <summary>
    ''' Checks the typed code against a support workbook. The workbook is the first file in the
    ''' "Tabelas Apoio" folder under the application directory whose name starts with T002. It is
    ''' read as Excel through the Jet OLE DB provider, using sheet AtividadeEconomica and column
    ''' ANPT002-SIMP.
    ''' </summary>
    Private Sub txt_CNAE_ANP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CNAE_ANP.Validating
        Try
            Dim Data_Set1 As DataSet = New DataSet()
            Dim Data_View1 As BindingSource = New BindingSource()
            Dim Strsql As String
            Dim StrSqlT As String

            ' An unchanged value skips the lookup, so the file is not reopened each time focus
            ' leaves the field.
            If txt_CNAE_ANP.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_CNAE_ANP.Text) <> "" Then
                'String de Pesquisa.
                Strsql = "([ANPT002-SIMP] <> 'Codigo') AND ([ANPT002-SIMP] = ?)"
                StrSqlT = "SELECT * FROM [AtividadeEconomica$] WHERE " + Strsql

                'Atualiza Barra de Status
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Strin As String = ""

                ' A missing folder raises an error handled by the catch. If no file name starts
                ' with T002, Strin ends up holding the last file's name, or stays empty when the
                ' folder is empty, and the check below rejects either case.
                For Each Arquivos As String In System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath + "\Tabelas Apoio")

                    ' Splitting on the folder path leaves only the file name in element 1.
                    Strin = Split(Arquivos.ToString, (My.Application.Info.DirectoryPath + "\Tabelas Apoio\"))(1)
                    If Mid(Strin, 1, 4) = "T002" Then
                        Exit For
                    End If
                Next

                If Mid(Strin, 1, 4) <> "T002" Then
                    MsgBox("Tabela de Apoio ANP [Atividades Econômicas] não Encontrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                Dim provider As String = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & "\Tabelas Apoio\" & Strin & ";Extended Properties=Excel 8.0;"

                Dim data_Adapter1 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(StrSqlT, provider)
                ' Only the parameter's position matters to Jet. Its value fills the single "?".
                data_Adapter1.SelectCommand.Parameters.AddWithValue("@Codigo", txt_CNAE_ANP.Text)
                data_Adapter1.Fill(Data_Set1, 0)
                'Alimenta gridview Com Dados
                Data_View1.DataSource = Data_Set1

                ' An unknown code gets an error icon, which later blocks Gravar and closing
                ' through Verifica_ErrorProvider.
                If Data_Set1.Tables(0).Rows.Count <= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CNAE_ANP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CNAE_ANP, "", ErrorIconAlignment.MiddleLeft)
                    'Informa Usuario Sobre Data de Validade da Atividade Econômica
                    If Data_Set1.Tables(0).Rows(0).Item(3).ToString <> "" Then
                        MsgBox("Data de Validade da Atividade Econômica da ANP Expirou!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If
            Else
                ' A blank code is allowed and clears any earlier icon, matching Gravar, which
                ' stores blank as NULL.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CNAE_ANP, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CNAE_ANP_Click(sender As Object, e As EventArgs) Handles btn_CNAE_ANP.Click
        Try
            ' Tags this form as the caller before opening the ANP activity search.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqANP_Atividades_Economicas, "", False, False)
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history is shown only for a record that has already been saved.
        If IsNumeric(lbl_Cod.Text) Then
            'Verifica se há registros para visualizar.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The typed character is passed to Numeros as its character code, and the result is turned
        ' back into a character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Lets the user jump to a record by typing its code. An existing code is loaded through
    ''' Localizar. An unknown code is cleared and a new record is started, because codes are
    ''' assigned when a record is saved.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            Dim RsAux As Recordset
            Dim SQL As String

            ' Comparing with txt_DescCampo avoids reloading when focus simply leaves the code box
            ' unchanged.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            ' Empty or non-numeric text skips the lookup entirely.
            If IsNumeric(txt_Codigo.Text) Then
                RsAux = New Recordset

                'Atualiza Barra de Status
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                '# Conexão Servidor Local.
                With RsAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_ATIVIDADE_FEDERAL FROM DBO.TBL_ATIVIDADE_FEDERAL " +
                            "WHERE (CD_ATIVIDADE_FEDERAL = " + txt_Codigo.Text + ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0,
                                        RsAux, SQL)
                    SQL = String.Empty

                    ' RecordCount returns the true count here because the recordset uses a
                    ' client-side cursor.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_ATIVIDADE_FEDERAL").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" + vbCrLf + "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Atividade.Enabled Then txt_Atividade.Focus()
                        txt_Codigo.Text = ""
                        ' Novo(0) offers to save a record being edited before clearing the screen.
                        Call Novo(0)
                    End If

                    .Close()

                    RsAux = Nothing
                End With
            End If

            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            'Trata Erros de Rotina.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CNAE_GotFocus(sender As Object, e As EventArgs) Handles txt_CNAE.GotFocus
        Call ComFocus(Me, txt_CNAE, "Código CNAE Federal.", 0)
    End Sub

    Private Sub txt_CNAE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CNAE.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CNAE_LostFocus(sender As Object, e As EventArgs) Handles txt_CNAE.LostFocus
        Call SemFocus(Me, txt_CNAE, 1)
    End Sub

    Private Sub txt_CNAE_PMF_GotFocus(sender As Object, e As EventArgs) Handles txt_CNAE_PMF.GotFocus
        Call ComFocus(Me, txt_CNAE_PMF, "Código CNAE Municipal.", 0)
    End Sub

    Private Sub txt_CNAE_PMF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CNAE_PMF.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CNAE_PMF_LostFocus(sender As Object, e As EventArgs) Handles txt_CNAE_PMF.LostFocus
        Call SemFocus(Me, txt_CNAE_PMF, 1)
    End Sub

    Private Sub txt_PrMVA_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMVA.GotFocus
        Call ComFocus(Me, txt_PrMVA, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrMVA_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMVA.KeyPress
        ' NumerosD also receives the focused control's current text, since whether a character is
        ' accepted can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMVA_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMVA.LostFocus
        Call SemFocus(Me, txt_PrMVA, 1)
    End Sub

    Private Sub txt_PrMVA_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMVA.Validating
        ' Reformats the margin as soon as the field is left, so the user sees the same two-decimal
        ' value that Gravar will store.
        Call Formata_Campos()
    End Sub
End Class
