' Edits and saves one configuration row per pair of Codigo_Filial and Codigo_Empresa in
' TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED. Load binds the shared recordset to the connection, and
' Localizar reads the row from the SEL_ view and fills each combo by its stored index. Gravar
' writes the combos back and then calls Localizar again. Toolbar buttons only send keystrokes, and
' the form's KeyDown handler sends each one to Novo, Gravar, Alterar or Cancelar. Controla_Botoes
' switches between editing and saved states, and in the saved state it compares the current screen
' values with the previous snapshot to write the change log.
Imports ADODB
Imports Mivorio.FormBase

Public Class frm_Filial_Configuracoes_SPED

    ''' <summary>
    ''' One recordset is shared by the whole form. Localizar always closes it and reopens it on the
    ''' SEL_ view. Gravar opens it on the table only when it is closed, so after a normal Localizar
    ''' the save goes through the view's recordset. Novo(2) and FormClosed close it.
    ''' </summary>
    Private TbUsuarios_Teclas As New ADODB.Recordset

    ''' <summary>
    ''' Screen-value snapshots for the change log. A one-element array (the result of ReDim(0))
    ''' means no snapshot has been taken yet, and Controla_Botoes(4) then skips logging.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' The icons are picked by fixed positions in frm_Principal.img_Menus, so reordering that image
    ''' list changes which icon each button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            ' Every handler in the form follows this pattern. It passes the message and the
            ' running method's name, taken from reflection, to Trata_Erros along with the form
            ' name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 is a new record, 3 is editing and 4 is saved. Any other value skips the Select and
    ''' only reapplies the dependent-combo and panel rules below. The enable state of the Salvar and
    ''' Editar buttons is what the other methods check to decide whether they may run.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the slower work starts.
            Application.DoEvents()

            Select Case Comando
                Case 1 'Condição para Novo Registro
                    Call Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ' Shrinking both snapshots back to one element makes the next case 4 treat the
                    ' screen as unlogged, so no log entry compares a new record against an older
                    ' one.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    frm_Principal.ErrorProvider.Clear()
                Case 3 'Condição para Alterar
                    Call Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                Case 4 'Condição para Gravar
                    Call Habilita_Campo(2, Me)
                    btn_Editar.Enabled = True
                    btn_Salvar.Enabled = False
                    btn_Cancelar.Enabled = False

                    ' Grava Log Alterações
                    frm_Principal.ErrorProvider.Clear()
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()

                    ' The CD_ID of the row for the current filial and empresa becomes the key for
                    ' the log entries. If no row exists, Exit Sub also skips the combo and panel
                    ' rules and the "Pronto." status below.
                    Dim vCodigo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ID", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED", "CD_FILIAL = " & Codigo_Filial & " AND " & "CD_EMPRESA = " & Codigo_Empresa, "", "")
                    If IsNumeric(vCodigo) = False Then Exit Sub

                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' Worked example: right after Load, Localizar calls case 4 with a one-element
                    ' Anterior, so nothing is logged and only the snapshot is stored. A later save
                    ' calls case 4 again, and now both arrays hold data, so the difference is
                    ' written.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED", vCodigo, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' Arrays are reference types, so after this line both fields point to the same
                    ' array until Carrega_Vetor_Dados_Tela returns the next one.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

            ' These run after Habilita_Campo because they test whether cmb_C170 and cmb_C170_65
            ' are enabled. Calling them earlier would read the previous enable state.
            Call HabilitarConfiguracaoC177()
            Call HabilitarConfiguracaoC17765()
            Call HabilitarPanel()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub HabilitarConfiguracaoC177()
        ' cmb177 is editable only when cmb_C170 is both enabled and on a nonzero index. For
        ' example, index 0, or the saved state where cmb_C170 is disabled, leaves cmb177 disabled.
        If cmb_C170.SelectedIndex <> 0 AndAlso cmb_C170.Enabled Then
            cmb177.Enabled = True
        Else
            cmb177.Enabled = False
        End If
    End Sub

    Private Sub HabilitarConfiguracaoC17765()
        ' The model-65 pair follows the same rule as C170 and C177: cmb_C177_65 unlocks only for a
        ' nonzero, enabled cmb_C170_65.
        If cmb_C170_65.SelectedIndex <> 0 AndAlso cmb_C170_65.Enabled Then
            cmb_C177_65.Enabled = True
        Else
            cmb_C177_65.Enabled = False
        End If
    End Sub

    Private Sub Alterar()
        Try
            ' btn_Editar is enabled only in the saved state (case 4), so editing can start only
            ' from a loaded or just-saved row.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            ' Focus is only attempted when the field is enabled, because Habilita_Campo decides
            ' which fields can take input.
            If txt_Contador.Enabled = True Then txt_Contador.Focus()
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' If a row already exists, edits are thrown away by reloading it. Otherwise the screen
            ' is cleared with Type_Cast and set back to the new-record state.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED", "CD_FILIAL = " & Codigo_Filial & " AND " & "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Saving is possible only in the new or edit states, where btn_Salvar is enabled.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' A TAB keystroke is queued so that focus leaves the field being edited.
            SendKeys.Send("{TAB}")

            ' The classification is required only when the activity index is 0, the same condition
            ' under which HabilitarPanel shows pnlClassificacao. With activity 1, index 0 of the
            ' classification combo is accepted.
            If cmb_Indicador_Atividade.SelectedIndex = 0 And cmbClassificacaoEstabelecimento.SelectedIndex = 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, cmbClassificacaoEstabelecimento, "A classificação do estabelecimento é obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim vSql As String

            With TbUsuarios_Teclas
                ' A State of 0 means the recordset is closed. Only in that case is the table
                ' opened directly with a dynamic cursor and a pessimistic lock.
                If .State = 0 Then
                    vSql = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED WHERE (CD_FILIAL = " & Codigo_Filial & " AND " & "(CD_EMPRESA = " & Codigo_Empresa & "))"
                    .Open(vSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    vSql = String.Empty
                End If

                ' A new row is added only when none exists for this filial and empresa. Otherwise
                ' the assignments below overwrite the current record of the open recordset.
                If CStr(Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED", "CD_FILIAL = " & Codigo_Filial & " AND " & "CD_EMPRESA = " & Codigo_Empresa)) <= 0 Then .AddNew()

                ' Most settings are stored as the combo's SelectedIndex, not as text, so the order
                ' of items in each combo defines the stored values. Reordering items changes the
                ' meaning of existing rows.
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_CONTADOR").Value = txt_Contador.Text
                .Fields("X_GERAR_1601").Value = cmbGerarBloco1601.SelectedIndex
                ' The profile is the one combo stored by its text. Localizar restores it by
                ' assigning Text.
                .Fields("DS_PERFIL_SPED").Value = cmb_Perfil.Text
                .Fields("CD_ATIVIDADE").Value = cmb_Indicador_Atividade.SelectedIndex
                .Fields("X_C130_MODELO_55").Value = cmb_C130.SelectedIndex
                .Fields("X_C170_MODELO_55").Value = cmb_C170.SelectedIndex
                .Fields("X_C177_MODELO_55").Value = cmb177.SelectedIndex
                .Fields("X_C170_MODELO_65").Value = cmb_C170_65.SelectedIndex
                .Fields("X_C177_MODELO_65").Value = cmb_C177_65.SelectedIndex
                .Fields("X_C170_EXTENSAO_CTB").Value = cmb_C170_Gerar_ExtensaoCTB.SelectedIndex
                .Fields("X_C470_EXTENSAO_CTB").Value = cmb_C470_Gerar_ExtensaoCTB.SelectedIndex
                .Fields("X_D590_EXTENSAO_CTB").Value = cmb_D590_Gerar_ExtensaoCTB.SelectedIndex
                .Fields("NR_PADRAO_VALOR_UNITARIO_INVENTARIO").Value = cmb_ValorPadraoValorUnitarioIntentario.SelectedIndex
                .Fields("X_SERVICOS_C170").Value = cmb_C170_Servicos.SelectedIndex
                .Fields("X_C140").Value = cmb_Gerar_C140.SelectedIndex
                .Fields("X_GERAR_INTEGRACAO_D190_COMPRAS").Value = cmb_D190_Integracao.SelectedIndex
                .Fields("X_LIMITAR_OBS_C195").Value = cmb_Limitar_Observacao_C195.SelectedIndex
                .Fields("X_LIMITAR_C110").Value = cmb_Limitar_C110.SelectedIndex
                .Fields("X_BLOCO_K").Value = cmb_GerarBlocoK.SelectedIndex
                .Fields("X_BLOCO_C101_D101").Value = cmb_Gera_C101_D101_integracao_fiscal.SelectedIndex
                .Fields("X_BLOCO_B").Value = cmbGerarBlocoB.SelectedIndex
                .Fields("X_BLOCO_K280").Value = cmbGerarRegistroK280.SelectedIndex
                .Fields("X_BLOCO_SOMENTE_K200_K280").Value = cmb_Gera_K200_K280_Bloco_K.SelectedIndex
                ' Blank or whitespace-only text is stored as a database null. Localizar leaves the
                ' textbox untouched when it reads a null.
                If Trim(txt_SubGrupo_Nao_Mostra_Inventario.Text) <> "" Then
                    .Fields("DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO").Value = txt_SubGrupo_Nao_Mostra_Inventario.Text
                Else
                    .Fields("DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO").Value = System.DBNull.Value
                End If
                ' Only the first two characters of the selected item are stored. For example, an
                ' item whose text begins with "03" stores "03", and LocalizarItemClassificacao
                ' finds that item again by the same two-character prefix.
                .Fields("NR_CLASSIFICACAO_ESTABELECIMENTO").Value = Mid(CType(cmbClassificacaoEstabelecimento.SelectedItem, String), 1, 2)
                .Fields("X_GERAR_MENSAGEM_PADRAO_0450").Value = cmbGerarMensagemPadrao0450.SelectedIndex

                ' Update commits the record. Under the pessimistic lock, the row stays locked
                ' while the recordset is being edited.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Comando 0 is what both KeyDown and Novo pass. It moves the form to the saved state
            ' and captures the snapshot for the log before the reload.
            If Comando = 0 Then
                Controla_Botoes(4)
            End If

            ' Reloading from the view brings back the stored values and the contador description,
            ' which the table write does not set.
            Call Localizar()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The pending edit is cancelled only when the recordset is open and positioned on a
            ' record, since CancelUpdate needs a current row.
            If TbUsuarios_Teclas.State = 1 AndAlso Not TbUsuarios_Teclas.BOF AndAlso Not TbUsuarios_Teclas.EOF Then TbUsuarios_Teclas.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the screen, reads the single configuration row from the view and fills every control.
    ''' It then calls Controla_Botoes(4) so the form enters the saved state and takes a snapshot.
    ''' </summary>
    Private Sub Localizar()
        Try
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False) ' Exibir Animação

            Dim vSql As String

            ' ADO refuses to open a recordset that is already open, so any earlier cursor,
            ' including Gravar's, is closed first.
            If TbUsuarios_Teclas.State = 1 Then TbUsuarios_Teclas.Close()

            vSql = "SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED WHERE (CD_FILIAL = " & Codigo_Filial & " AND " & "CD_EMPRESA = " & Codigo_Empresa & ")"
            TbUsuarios_Teclas.Open(vSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Codigo_Pesquisado is reset once the query has opened. Shown tests this value.
            Codigo_Pesquisado = 0
            vSql = String.Empty

            With TbUsuarios_Teclas
                ' When no row exists, the screen stays as Type_Cast left it and Controla_Botoes is
                ' not called, so the button state is not changed here.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' These Convert.ToInt32 calls require non-null columns. A null raises an exception
                ' that goes to Trata_Erros, and the fields after it are left unfilled. Only the
                ' columns tested with IsDBNull tolerate nulls.
                cmb_Indicador_Atividade.SelectedIndex = Convert.ToInt32(.Fields("CD_ATIVIDADE").Value)

                ' Only a numeric contador code is copied into the textbox. The description comes
                ' from the view's DS_CONTADOR column.
                If IsNumeric(.Fields("CD_CONTADOR").Value) Then
                    txt_Contador.Text = .Fields("CD_CONTADOR").Value
                End If

                If Not IsDBNull(.Fields("DS_CONTADOR").Value) Then lbl_Contador.Text = .Fields("DS_CONTADOR").Value

                If Not IsDBNull(.Fields("DS_PERFIL_SPED").Value) Then cmb_Perfil.Text = .Fields("DS_PERFIL_SPED").Value
                If Not IsDBNull(.Fields("DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO").Value) Then txt_SubGrupo_Nao_Mostra_Inventario.Text = .Fields("DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO").Value
                cmb_C130.SelectedIndex = Convert.ToInt32(.Fields("X_C130_MODELO_55").Value)
                ' Setting cmb_C170 fires its SelectedIndexChanged handler, which can reset cmb177
                ' to 0. Assigning cmb177 on the next line means the stored value wins, so this
                ' order must be kept.
                cmb_C170.SelectedIndex = Convert.ToInt32(.Fields("X_C170_MODELO_55").Value)
                cmb177.SelectedIndex = Convert.ToInt32(.Fields("X_C177_MODELO_55").Value)
                ' The same order applies to the model-65 pair: cmb_C170_65 first, then
                ' cmb_C177_65.
                cmb_C170_65.SelectedIndex = Convert.ToInt32(.Fields("X_C170_MODELO_65").Value)
                cmb_C177_65.SelectedIndex = Convert.ToInt32(.Fields("X_C177_MODELO_65").Value)

                cmb_C170_Gerar_ExtensaoCTB.SelectedIndex = Convert.ToInt32(.Fields("X_C170_EXTENSAO_CTB").Value)

                cmb_C470_Gerar_ExtensaoCTB.SelectedIndex = Convert.ToInt32(.Fields("X_C470_EXTENSAO_CTB").Value)

                cmb_D590_Gerar_ExtensaoCTB.SelectedIndex = Convert.ToInt32(.Fields("X_D590_EXTENSAO_CTB").Value)
                cmb_C170_Servicos.SelectedIndex = Convert.ToInt32(.Fields("X_SERVICOS_C170").Value)

                ' Gerar Bloco K
                ' **********************************************************************
                cmb_ValorPadraoValorUnitarioIntentario.SelectedIndex = Convert.ToInt32(.Fields("NR_PADRAO_VALOR_UNITARIO_INVENTARIO").Value)
                cmb_Gerar_C140.SelectedIndex = Convert.ToInt32(.Fields("X_C140").Value)
                cmb_D190_Integracao.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_INTEGRACAO_D190_COMPRAS").Value)
                cmb_Limitar_Observacao_C195.SelectedIndex = Convert.ToInt32(.Fields("X_LIMITAR_OBS_C195").Value)
                cmb_Limitar_C110.SelectedIndex = Convert.ToInt32(.Fields("X_LIMITAR_C110").Value)
                cmb_GerarBlocoK.SelectedIndex = Convert.ToInt32(.Fields("X_BLOCO_K").Value)
                cmb_Gera_C101_D101_integracao_fiscal.SelectedIndex = Convert.ToInt32(.Fields("X_BLOCO_C101_D101").Value)
                cmbGerarBlocoB.SelectedIndex = Convert.ToInt32(.Fields("X_BLOCO_B").Value)
                cmbGerarRegistroK280.SelectedIndex = Convert.ToInt32(.Fields("X_BLOCO_K280").Value)
                cmb_Gera_K200_K280_Bloco_K.SelectedIndex = Convert.ToInt32(.Fields("X_BLOCO_SOMENTE_K200_K280").Value)
                ' **********************************************************************
                If Not IsDBNull(.Fields("NR_CLASSIFICACAO_ESTABELECIMENTO").Value) Then cmbClassificacaoEstabelecimento.SelectedItem = LocalizarItemClassificacao(.Fields("NR_CLASSIFICACAO_ESTABELECIMENTO").Value)
                If Not IsDBNull(.Fields("X_GERAR_1601").Value) Then cmbGerarBloco1601.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_1601").Value)
                cmbGerarMensagemPadrao0450.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_MENSAGEM_PADRAO_0450").Value)
            End With

            Call Loading_Fim(False)

            ' Entering the saved state here stores the freshly loaded values as the baseline for
            ' the next change-log comparison.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 asks whether to save pending edits while editing, which is when btn_Editar is
    ''' disabled. Comando 2 also closes the recordset. Either way, the screen is then cleared and
    ''' set to the new-record state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' If Gravar stopped early, for example because the classification check
                        ' failed, btn_Salvar is still enabled and the user's edits are kept
                        ' instead of being cleared.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbUsuarios_Teclas.State = 1 Then TbUsuarios_Teclas.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_SPED_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' The shared recordset is closed only if it is open (State 1) and then released before
            ' Libera_Form runs.
            If TbUsuarios_Teclas.State = 1 Then TbUsuarios_Teclas.Close()
            TbUsuarios_Teclas = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each command key is matched against a configurable Cd_* code, and only when Shift is not
    ''' held (e.Shift = 0). The toolbar buttons send these same keys, so mouse and keyboard go
    ''' through this one dispatcher.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_SPED_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Contador.Enabled Then txt_Contador.Focus()
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Contador.Enabled Then txt_Contador.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED", "SEL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_SPED_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press on the form goes to Enter_Tab along with the form itself.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_SPED_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Only when the shared frm_Nome equals "CHAMOU_CADASTRO" and Codigo_Pesquisado is
            ' positive is the row reloaded here. Localizar sets Codigo_Pesquisado to 0 once its
            ' query opens.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_SPED_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The connection and the client-side cursor location must be set before any Open. The
            ' client cursor also gives Localizar a usable RecordCount.
            With TbUsuarios_Teclas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim tabFoco As New Mivorio.FormBase.TabOrder(Me)

            ' Loading the existing row at startup also puts the buttons into the saved state
            ' through Controla_Botoes(4).
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            ' The key name for Cd_Editar is wrapped in braces for SendKeys, so the click arrives
            ' at the form's KeyDown handler like the configured key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Contador_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador.GotFocus
        ' The last argument to ComFocus and SemFocus is 1 for txt_Contador and 0 on the subgroup
        ' field's GotFocus.
        Call ComFocus(Me, txt_Contador, "Código do Contador Responsável pelo estabelecimento.", 1)
    End Sub

    Private Sub txt_Contador_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador.LostFocus
        Call SemFocus(Me, txt_Contador, 1)
    End Sub

    Private Sub txt_Contador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Contador.KeyPress
        ' Each typed character is replaced by the character code that Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Contador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Contador.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same entity search as btn_Contador.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Contador_Click_1(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Contador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Contador.Validating
        Try
            ' Validation is skipped when the text equals txt_DescCampo.
            If txt_Contador.Text = txt_DescCampo Then Exit Sub

            ' A numeric code is looked up in TBL_ENTIDADES. If it is found, the name fills
            ' lbl_Contador and the error icon is cleared. If not, e.Cancel keeps focus in the
            ' field. Non-numeric text, including empty text, clears the label and the error.
            If IsNumeric(txt_Contador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contador."
                Application.DoEvents()

                Dim vCampo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Contador.Text, "", "")

                If Trim(vCampo) <> "" Then
                    lbl_Contador.Text = vCampo
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Contador, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Contador, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                End If
            Else
                lbl_Contador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Contador_Click_1(sender As Object, e As EventArgs) Handles btn_Contador.Click
        Try
            ' frm_Nome is the same shared value that Shown compares against "CHAMOU_CADASTRO".
            ' Here it is set to this form's name before the search form opens.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when a configuration row exists for the current filial and
        ' empresa.
        If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED", "CD_FILIAL = " & Codigo_Filial & " AND " & "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then Exit Sub

        ' Mostra o Log dos cadastros
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

#Region "Sub Grupo Não mostra Inventário"
    Private Sub txt_SubGrupo_Nao_Mostra_Inventario_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo_Nao_Mostra_Inventario.GotFocus
        Call ComFocus(Me, txt_SubGrupo_Nao_Mostra_Inventario, "SubGrupo que não Participa do Inventário.", 0)
    End Sub

    Private Sub txt_SubGrupo_Nao_Mostra_Inventario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo_Nao_Mostra_Inventario.KeyPress
        ' A semicolon is let through unchanged, so several subgroup codes can be separated by ";".
        ' Every other character goes through Numeros.
        If e.KeyChar <> ";" Then e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_Nao_Mostra_Inventario_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo_Nao_Mostra_Inventario.LostFocus
        Call SemFocus(Me, txt_SubGrupo_Nao_Mostra_Inventario, 1)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the text of the first combo item whose first two characters equal dados. When no
    ''' item matches, FirstOrDefault gives Nothing and ToString throws, and Localizar's handler
    ''' catches that.
    ''' </summary>
    Private Function LocalizarItemClassificacao(dados As String) As String
        Return cmbClassificacaoEstabelecimento.Items.Cast(Of Object)().Where(Function(item) Mid(CStr(item), 1, 2) = dados).FirstOrDefault.ToString
    End Function

    Private Sub HabilitarPanel()
        ' The classification panel is visible only for activity index 0, the same case in which
        ' Gravar requires a classification.
        pnlClassificacao.Visible = cmb_Indicador_Atividade.SelectedIndex = 0
    End Sub

    Private Sub cmb_Indicador_Atividade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Indicador_Atividade.SelectedIndexChanged
        Call HabilitarPanel()
    End Sub

    Private Sub cmb_C170_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_C170.SelectedIndexChanged
        Call HabilitarConfiguracaoC177()
        ' Setting C170 back to index 0 also resets cmb177 to 0. For a nonzero index, cmb177 keeps
        ' its current selection, now enabled.
        cmb177.SelectedIndex = If(cmb_C170.SelectedIndex = 0, 0, cmb177.SelectedIndex)
    End Sub

    Private Sub cmb_C170_65_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_C170_65.SelectedIndexChanged
        Call HabilitarConfiguracaoC17765()
        ' The same reset applies to the model-65 pair: index 0 on cmb_C170_65 forces cmb_C177_65
        ' to 0.
        cmb_C177_65.SelectedIndex = If(cmb_C170_65.SelectedIndex = 0, 0, cmb_C177_65.SelectedIndex)
    End Sub
End Class
