' Provides a Windows Forms screen to create, view, edit and delete rows of TBL_STATUS_EVENTOS
' through ADODB recordsets on the shared connection ConexaoBd.CnBanco. Each toolbar button only
' sends its shortcut key, so the form's KeyDown handler is the one dispatcher to Novo, Gravar,
' Localizar, Alterar, Excluir and Cancelar. Controla_Botoes sets which fields and buttons are
' enabled from the permission flags in TbPermissoes and a mode code (1 new, 3 edit, 4 viewing). In
' mode 4 it also snapshots the screen to log changes. lbl_Cod holds the saved key: a numeric value
' means an existing record and anything else means a new one. The shared Codigo_Pesquisado must be
' set before Localizar, which clears it.
Imports ADODB
Public Class frm_Status_Evento
#Region "Variáveis de trabalho"
    ''' <summary>
    ''' Recordset for the record on screen. Localizar closes and reopens it by key. Gravar opens it
    ''' only when it is closed and then either appends to it or updates the row it holds.
    ''' </summary>
    Dim TbStatus As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags are read
    ''' by Controla_Botoes and several handlers, so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshots for the change log. A length of 1 (after ReDim (0)) means there is no
    ''' baseline yet. Mode 4 of Controla_Botoes compares the current snapshot against the previous
    ''' one and then makes the current one the new baseline.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String, Vetor_Dados_Anterior(0) As String
#End Region

#Region "Permissão de Acesso e Atividades do formulário."
'Incio Declaração Funções à Nível Formulário

    Private Function Get_Permissao_User_OLD() As Byte
        ' Opens the permission row for this form name and user code and marks the title read-only
        ' when all three action flags are False.
        Try
            '01 - Verifica Permissões de Usuários
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the blocking query runs.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & CStr(Codigo_Usuario) & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

                'Tratamento para caso Não seja de ADM
                Sql = String.Empty

                ' The suffix is appended on every call, so calling this twice would repeat " -
                ' SOMENTE LEITURA" in the title.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in the main form's image list: positions 0 to 9 in
    ''' button order from Novo to Sair, and 96 for the history button. An index missing from the
    ''' list raises, and the error goes to Trata_Erros.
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
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mode 1 prepares a blank record, mode 3 unlocks the loaded record for editing, and mode 4
    ''' locks it for viewing after a load. With no include, delete or edit permission, the form is
    ''' locked and the mode is ignored.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Throughout this method, Habilita_Campo(1) is paired with enabling Salvar and
                ' Habilita_Campo(2) with disabling it.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case Is = 1 'Novo Registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled on a new record because, when lbl_Cod is not
                            ' numeric, Excluir asks "Cancelar Cadastro?" and deletes nothing.
                            btn_Excluir.Enabled = True
                        Else

                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots stops the next mode-4 pass, the reload after the
                        ' first save, from comparing against the previously viewed record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True


                        ' This number is for display only. Gravar never reads txt_Codigo, and the
                        ' real key is read back with Busca_Identity after the insert.
                        Me.txt_Codigo.Text = CStr(Busca_MaxItem("CD_STATUS_EVENTOS", "TBL_STATUS_EVENTOS", ""))
                        ' Gravar stores SelectedIndex directly in X_PERMITE_EDITAR_EVENTO, so a
                        ' new record defaults to the stored value 1.
                        Me.cmbPermitirEditarEvento.SelectedIndex = 1
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR, nothing changes. A disabled btn_Editar is what Novo,
                    ' FormClosing, KeyDown and the OBS Enter handler treat as "edit in progress".
                    Case Is = 3 'Alterar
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
                    ' Viewing mode, reached at the end of each Localizar.
                    Case Is = 4
                        'Controle dos Botões de Comando e Menus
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
                        frm_Principal.ErrorProvider.Clear()

                        ' Example: after Novo the previous snapshot has length 1, so the first
                        ' reload after saving logs nothing and only sets the baseline. After an
                        ' edit and save, the reload compares against that baseline and calls
                        ' Grava_Vetor_Dados_Tela.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then _
                            Grava_Vetor_Dados_Tela(Me, "TBL_STATUS_EVENTOS", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botoes da barra de Ferramentas"
    ''' <summary>
    ''' The button check also guards the keyboard shortcut, which reaches here even when the button
    ''' is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            'Rotina de Alteracao de Registros

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            If txt_Status.Enabled = True Then txt_Status.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, the row is reloaded from the database, discarding unsaved edits. For a
    ''' new one, the fields are cleared and new mode starts again.
    ''' </summary>
    Private Sub Cancelar()
        Try
            'Rotina de Cancelamento da operacao
            '###############################

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' This guard applies to the Delete key as well as the button, since both arrive
            ' through KeyDown.
            If btn_Excluir.Enabled = False Then Exit Sub

            '01 - Informa Status da Operação.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            '02 - Verifica se Existe Dados Cadastrados
            If IsNumeric(lbl_Cod.Text) Then
                '02 - Confirma Exclusão de Dados
                If MsgBox("Confirma Excluir o Status do Evento : " & txt_Status.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                '03 - Se Sim, Exclui Dados
                Call Loading_Inicia(False)
                ' The row is removed by its key from lbl_Cod. Novo(2) below then closes TbStatus,
                ' so the next Gravar reopens it instead of updating a deleted row.
                Call Deleta_Dados("TBL_STATUS_EVENTOS", "(CD_STATUS_EVENTOS = " & lbl_Cod.Text & ")")
            Else
                ' On an unsaved record, this only confirms discarding the entry before the form
                ' resets.
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Novo(2)
            If txt_Status.Enabled = True Then txt_Status.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required description, then inserts when lbl_Cod is not numeric or updates the
    ''' row in TbStatus otherwise. It finishes by reloading the saved row through Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Inicia Rotina de Gravação
            '========================================================================================================================================
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab so focus leaves the field being typed in and its Validating handler can
            ' set or clear its error.
            SendKeys.Send("{TAB}")

            '01 - Verifica Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            'Início Validação dos Campos
            If Trim(txt_Status.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Descrição do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'Verifica se Ficou campo em branco
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Verifica_ErrorProvider returns True while any control still has an error
                ' message, so nothing is written.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            '02 - Cria RecordSet
            With TbStatus

                ' When closed, the table is opened filtered on key 0 to obtain an updatable
                ' recordset to AddNew into. The arguments 2, 2 are the ADO dynamic cursor type and
                ' pessimistic lock type. When it is already open after Localizar, the loaded row
                ' is the one updated.
                If .State = ObjectStateEnum.adStateClosed Then
                    .Open("SELECT CD_STATUS_EVENTOS, CD_USUARIO, CD_USUARIOAT, DS_STATUS_EVENTOS, " &
                          "DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, " &
                          "X_PERMITE_EDITAR_EVENTO " &
                          "FROM DBO.TBL_STATUS_EVENTOS WHERE (CD_STATUS_EVENTOS = 0)", , 2, 2)
                End If

                ' The creator and creation time are set only on insert. The updating user and
                ' update time below are written on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' Timestamps come from the server rather than the local clock.
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                'Sistema ->
                .Fields("DS_STATUS_EVENTOS").Value = txt_Status.Text

                ' A blank note is stored as NULL. Localizar skips NULL fields, so the box simply
                ' stays empty on reload.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = System.DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' The combo index itself is the stored value, and Localizar converts it back into
                ' SelectedIndex, so the item order must match the stored values.
                .Fields("X_PERMITE_EDITAR_EVENTO").Value = cmbPermitirEditarEvento.SelectedIndex

                ' Commits either the pending AddNew or the edits to the current row in a single
                ' call.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'Pega Último Codigo Gerado

            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = CStr(Busca_Identity("TBL_STATUS_EVENTOS"))

            ' Localizar then reopens TbStatus on this key and ends in Controla_Botoes(4), which
            ' locks the form and writes the change log.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Localizar()

            '03 - Controla botões de Comando, Menus e cursor do mouse.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. Cancelling the pending edit keeps a failed insert or update
            ' from staying buffered in the recordset.
            If TbStatus.State = 1 AndAlso Not TbStatus.BOF AndAlso Not TbStatus.EOF Then TbStatus.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Codigo_Pesquisado is a Long, so "= Nothing" means zero: a key of 0 returns without touching
    ''' the form.
    ''' </summary>
    Private Sub Localizar()
        Try
            'Rotina de Busca de Registro(s)
            '##########################
            If Codigo_Pesquisado = Nothing Then Exit Sub

            'Limpa Controles
            Type_Cast(Me)

            '01 - Informa Status da Operação.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            '02 - Inicia Montagem da Consulta
            With TbStatus

                ' Closing first is required because Open on an already open recordset raises.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                .Open("SELECT CD_STATUS_EVENTOS, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, " &
                      "DS_STATUS_EVENTOS, " &
                      "DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, " &
                      "X_PERMITE_EDITAR_EVENTO " &
                      "FROM DBO.SEL_STATUS_EVENTOS " &
                      "WHERE (CD_STATUS_EVENTOS = " & Codigo_Pesquisado & ")", , 2, 2)

                ' Clearing the shared key makes a later call return early unless a new key has
                ' been set.
                Codigo_Pesquisado = Nothing

                'Sistema ->
                If IsNumeric(.Fields("CD_STATUS_EVENTOS").Value) = True Then lbl_Cod.Text = CStr(.Fields("CD_STATUS_EVENTOS").Value)
                ' The key is shown both in the hidden-state label used by the other routines and
                ' in the searchable code box.
                If IsNumeric(.Fields("CD_STATUS_EVENTOS").Value) = True Then Me.txt_Codigo.Text = CStr(.Fields("CD_STATUS_EVENTOS").Value)

                ' NULL columns are skipped, leaving the values that Type_Cast reset.
                If IsDBNull(.Fields("DS_STATUS_EVENTOS").Value) = False Then txt_Status.Text = .Fields("DS_STATUS_EVENTOS").Value
                If IsDBNull(.Fields("DS_OBS").Value) = False Then Me.txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)

                'Marca as Permissões para utilizar o Evento
                Me.cmbPermitirEditarEvento.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITE_EDITAR_EVENTO").Value)

                ' The login names come from the SEL_STATUS_EVENTOS view, which provides DS_LOGIN
                ' and DS_LOGINAT for this row.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' txt_DescCampo stores the focused control's loaded text. The Validating handlers for
            ' txt_Codigo and txt_Status return early while the text still equals it, so merely
            ' leaving a field does not trigger a search or validation.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it honours the Novo button and offers to save an edit in
    ''' progress. Comando 2 comes from Excluir and closes the recordset. Every path then clears the
    ''' form and enters new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            '01 - Adiciona Novo Registro.
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar button means the record is still being edited, so the user is
                ' asked before the fields are cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Only after a delete is TbStatus closed. Otherwise it stays open, and Gravar's AddNew
            ' adds to the recordset that last held a loaded row.
            If Comando = 2 Then
                If TbStatus.State = ObjectStateEnum.adStateOpen Then TbStatus.Close()
            End If

            Call Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Atividades do Formulário."
    ''' <summary>
    ''' Only users who can edit are checked. The message box chooses between cancelling the close,
    ''' saving, and discarding. After that, any control still flagged by the error provider blocks
    ''' the close.
    ''' </summary>
    Private Sub frm_Status_Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Se Usuário tiver Permissão de Alterar faz essas verificações.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                'Verifica se Usuário deixou de Salvar Alteração.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbAbortRetryIgnore + vbQuestion + vbOKCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            ' Keeps the form open with the edit intact.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' Disposal is forced only when the MDI parent is closing.
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                'Verifica se ficou algum campo com valor invalido pelo Provider_Error.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for both shortcut keys and toolbar clicks, since the buttons only send
    ''' these keys. Every branch requires Shift to be up.
    ''' </summary>
    Private Sub frm_Status_Evento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Status.Enabled = True Then txt_Status.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' An edit in progress on a saved record is offered for saving before the search
                ' replaces it.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If Verifica_Localizar(Me.lbl_Cod.Text, "TBL_STATUS_EVENTOS", "CD_STATUS_EVENTOS", 0) = True Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If

                ' A save that failed validation leaves errors set, so the search is abandoned and
                ' the user can fix the fields first.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome identifies this form to the search window. Localizar then loads
                ' whatever key is in Codigo_Pesquisado and does nothing if it is zero.
                frm_Nome = Me.Name & "_Status"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Evento", False, False)
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                ' The print shortcut is accepted but runs nothing.
                e.Handled = False
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus is moved before Cancelar so the reloaded or cleared form starts in the
                ' description box.
                If txt_Status.Enabled = True Then txt_Status.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_STATUS_EVENTOS", "SEL_STATUS_EVENTOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Status_Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form and handles Enter-based navigation.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) at the end reaches Controla_Botoes, which reads
    ''' TbPermissoes.
    ''' </summary>
    Private Sub frm_Status_Evento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Trava Formulário
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            '02 - Cria RecordSet
            With TbStatus

                ' The Open calls in Gravar and Localizar pass no connection, so the connection and
                ' client-side cursor must be set here before either runs.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With
            ' Starts the form on a blank record in new mode.
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history exists only for a saved record, so the click does nothing while
        ' lbl_Cod is not numeric.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Every typed character passes through Numeros, which returns the character code the box
        ' actually receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' The text is unchanged since the field gained focus, so no search is needed.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Verifica_Formulario_Ativo(Me) = False Then Exit Sub

            ' Non-numeric input is ignored, and only a numeric code is placed into the query.
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim Tb_Teste As New ADODB.Recordset, Sql As String
                '01 - Informa Status da Operação.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                '02 - Monta Consulta
                With Tb_Teste

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Checks that the code exists before Localizar is asked to load it.
                    Sql = "SELECT CD_STATUS_EVENTOS FROM DBO.TBL_STATUS_EVENTOS " & _
                          "WHERE (CD_STATUS_EVENTOS = " & txt_Codigo.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Teste, Sql)
                    Sql = String.Empty
                    ' RecordCount is usable here because the recordset uses a client-side cursor.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = CLng(.Fields("CD_STATUS_EVENTOS").Value)
                        Call Localizar()
                    Else
                        ' For an unknown code, the box is cleared and a new record starts. Novo(0)
                        ' may first ask whether to save an edit in progress.
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Status.Enabled = True Then txt_Status.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With

                Tb_Teste = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_GotFocus(sender As Object, e As EventArgs) Handles txt_Status.GotFocus
        Try
            Call ComFocus(Me, txt_Status, "Descrição do Status do Evento", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status.KeyPress
        ' Letras filters each typed character; the second argument is passed as False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Status_LostFocus(sender As Object, e As EventArgs) Handles txt_Status.LostFocus
        Try
            Call SemFocus(Me, txt_Status, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating
        Try
            ' The text is unchanged since focus, so the existing error state is kept.
            If txt_Status.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Status.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Descrição do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears the error on the field, which lets
                ' Verifica_ErrorProvider pass.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' With Ctrl held, Enter is left to the text box and no save is attempted.
            If e.Modifiers = Keys.Control Then Exit Sub

            ' SuppressKeyPress stops Enter from reaching the box. A new record is saved without
            ' asking, while an edit to a saved record asks first.
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True

                If IsNumeric(lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    ' lbl_Cod becomes numeric only after a successful insert, so a failed save
                    ' stops here.
                    If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
                ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Aciona_Botoes"
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Each toolbar button sends its shortcut key, which routes the action through the
            ' KeyDown dispatcher and its permission and button checks.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the search key is sent.
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
