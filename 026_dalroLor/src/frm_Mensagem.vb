' Edits one row of TBL_MENSAGENS at a time: a generated code plus a required message text, with
' creator, updater and timestamps. Every toolbar button sends its mapped key, so all actions go
' through frm_Mensagem_KeyDown, which calls Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or
' Relatorio. TbPermissoes is loaded first in Load and its flags are read by almost every step,
' while Controla_Botoes switches the screen between the new, editing and loaded states. lbl_Cod
' holds the saved key, and a non-numeric value means the record is not saved yet. Localizar reads
' the shared Codigo_Pesquisado, reloads TbMensagem from SEL_MENSAGENS and resets the code to 0;
' Gravar saves and then calls Localizar.
Imports System.ComponentModel

Public Class frm_Mensagem

    ''' <summary>
    ''' Shared by Gravar and Localizar. After Localizar it stays open on the loaded row, so Gravar's
    ''' Update changes that row in place. When it is closed (State 0), Gravar opens an empty query
    ''' to insert into instead.
    ''' </summary>
    Dim TbMensagem As New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario and then read directly for the X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR flags. Its fields are read without an EOF check, so it must be open with a row
    ''' before any handler runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values, taken by Controla_Botoes(4) each time a record has been
    ''' loaded.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' The previous snapshot. A length of 1 means no earlier snapshot exists, and
    ''' Controla_Botoes(1) resets it to that length, so no change history is written for the first
    ''' load after a new record.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

#Region "Sequencia de Comandos"

    ''' <summary>
    ''' Opens the permission view filtered by this form's name and the current user's code. When the
    ''' user has none of the three rights, it appends " - SOMENTE LEITURA" to the title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking query runs. The same
            ' pattern repeats throughout the form.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Ds_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Ds_Sql)
                Ds_Sql = String.Empty


                ' A user with no insert, delete or edit right counts as read-only. Any one of the
                ' three rights avoids the suffix.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Takes every icon from the main form's shared image list by fixed position: 0 to 9 for the
    ''' standard buttons and 96 for the change history. Reordering that list changes which icon each
    ''' button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Switches the form between states: 1 is a blank new record, 3 is editing the loaded record,
    ''' and 4 is viewing a record just loaded. Any other value only updates the status text. A
    ''' read-only user always gets the locked layout whatever the Comando is, so the Case 4 snapshot
    ''' and history write never run for that user.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'Novo                    
                        ' Without insert rights the new-record screen stays locked and cannot be
                        ' saved. Novo and Editar are still disabled below, so only Cancelar leaves
                        ' this state.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Discarding both snapshots means the first Case 4 after a save of a new
                        ' record finds Vetor_Dados_Anterior.Length = 1 and writes no history. It
                        ' only stores the first snapshot for later comparison.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' txt_Codigo only shows the next expected code. lbl_Cod stays non-numeric
                        ' until Gravar reads the identity after the insert.
                        txt_Codigo.Text = Busca_MaxItem("CD_MENSAGEM", "TBL_MENSAGENS", "")

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar 
                        ' Without edit rights nothing changes, so the form stays in the view
                        ' state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' btn_Editar disabled is the marker the rest of the form uses for
                            ' "changes may be pending". Relatorio, Novo, FormClosing and the
                            ' search shortcut all test it.
                            btn_Editar.Enabled = False


                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                        End If

                    Case 4 'Depois de Carregar o Regsitro Existente

                        ' A loaded record is shown read-only until Alterar is used. Only Novo and
                        ' Editar stay available, each according to its right.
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

                        ' Runs after Localizar has filled the fields, so the snapshot holds what
                        ' was just read from the database.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: load record 5 to get snapshot A, then edit and save, which
                        ' reloads and gives snapshot B. Because A has more than one element, A and
                        ' B are passed to Grava_Vetor_Dados_Tela with key 5. B then becomes the
                        ' new previous snapshot.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MENSAGENS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Prints the current record, saving it first when needed. An unsaved record is saved without
    ''' asking, and if it is still unsaved afterwards (validation failed or saving disabled) no
    ''' report is produced. For a saved record that a user with edit rights is editing, the user is
    ''' asked whether to save first.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()


            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter is placed in the shared formula variable just before the report call. For
            ' code 12 it reads {SEL_MENSAGENS.CD_MENSAGEM} = 12.
            Ds_Formula_Relatorio = "{SEL_MENSAGENS.CD_MENSAGEM} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Mensagens.lay", "RELAÇÃO DE MENSAGENS CADASTRADAS.", "Relatório de Mensagens Cadastradas", Nothing, "", 0)


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' The btn_Editar guard makes the keyboard shortcut obey the same rights and state as the
    ''' button. Focus goes to the text box only if Controla_Botoes(3) actually enabled it.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Mensagem.Enabled = True Then txt_Mensagem.Focus()

            frm_Principal.st_Status.Text = "Pronto."


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Throws away unsaved edits. A saved record is reloaded from the database through Localizar.
    ''' An unsaved one is cleared and the form returns to the blank new state.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes a saved record after confirmation. For an unsaved record it only asks whether to
    ''' abandon it. Both paths end in Novo(2), which leaves a blank new record.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then 'Se o Codigo Estiver Preenchido Então Exclui se Não Apenas Retorna Tela ao Estado Inicial.

                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Mensagem : " & txt_Mensagem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_MENSAGENS", "(CD_MENSAGEM = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

            End If

            ' Comando 2 skips Novo's rights check and save prompt and closes TbMensagem. The next
            ' Gravar then opens a fresh insert query instead of working on the row that was just
            ' deleted.
            Call Novo(2)
            If txt_Mensagem.Enabled = True Then txt_Mensagem.Focus()
            frm_Principal.st_Status.Text = "Pronto."


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub
    ''' <summary>
    ''' Validates and then inserts or updates through TbMensagem, choosing by whether lbl_Cod is
    ''' numeric. After saving it reloads the record through Localizar, which refreshes the labels,
    ''' takes the history snapshot and returns to the view state.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' The Tab is processed by the DoEvents below. It moves focus off the current field so
            ' that field's Validating handler updates the ErrorProvider before it is checked here.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Checked again here because txt_Mensagem_Validating skips text that is unchanged
            ' since focus, such as a new record left blank.
            If Trim(txt_Mensagem.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Mensagem, "Nome da Mensagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' An error on any control of the form, not only this field, blocks the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbMensagem
                ' State 0 means closed. The filter CD_MENSAGEM = 0 returns no rows, which gives an
                ' empty updatable set to AddNew into. Open passes no connection, so it relies on
                ' the ActiveConnection set in Load.
                If .State = 0 Then
                    Dim Ds_Sql As String = "SELECT CD_MENSAGEM, CD_USUARIO, CD_USUARIOAT, DS_MENSAGEM, DT_CADASTRO, DT_ATUALIZACAO " &
                                               "FROM DBO.TBL_MENSAGENS WHERE (CD_MENSAGEM = 0)"
                    .Open(Ds_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Ds_Sql = String.Empty
                End If

                ' Only inserts set the creator. Updates keep the original CD_USUARIO and change
                ' only the updater, the text and DT_ATUALIZACAO.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_MENSAGEM").Value = txt_Mensagem.Text
                ' The timestamp comes from the server rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then

                ' The key of a new row is known only after Update, so it is fetched as the table's
                ' identity and becomes the record's code.
                lbl_Cod.Text = Busca_Identity("TBL_MENSAGENS")

            End If

            ' The reload reads SEL_MENSAGENS, which also supplies the login names and dates that
            ' this insert set does not contain.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 means open. CancelUpdate drops the pending AddNew or field changes so the
            ' recordset is not left mid-edit for the next save.
            If TbMensagem.State = 1 Then TbMensagem.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado. A value of 0 means nothing to load. The
    ''' screen is cleared first, and each field is copied only when its value has the expected kind,
    ''' so DBNull values leave the cleared control empty.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbMensagem

                ' Reopening an already open recordset would fail, so the previous record's set is
                ' closed first.
                If .State = 1 Then .Close()
                Dim Ds_Sql As String = "SELECT CD_MENSAGEM, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, DS_MENSAGEM, " &
                                               "DT_CADASTRO, DT_ATUALIZACAO FROM DBO.SEL_MENSAGENS WHERE (CD_MENSAGEM = " & Codigo_Pesquisado & ")"
                .Open(Ds_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Reset right after use so a later call, such as the one after the search form
                ' closes, does not reload a stale code.
                Codigo_Pesquisado = 0
                Ds_Sql = String.Empty

                If IsNumeric(.Fields("CD_MENSAGEM").Value) Then lbl_Cod.Text = .Fields("CD_MENSAGEM").Value
                If IsNumeric(.Fields("CD_MENSAGEM").Value) Then txt_Codigo.Text = .Fields("CD_MENSAGEM").Value
                If Not IsDBNull(.Fields("DS_MENSAGEM").Value) Then txt_Mensagem.Text = .Fields("DS_MENSAGEM").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Stores the focused control's text as the "unchanged" value. Its Validating handler
            ' compares against this to tell whether the user edited anything.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' Must come after the fields are filled, because Case 4 snapshots the screen for the
            ' change history.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
            Call Loading_Fim(False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Starts a blank record. Comando 0 is a user request: it does nothing unless btn_Novo is
    ''' enabled, and it offers to save when changes may be pending. Comando 2 comes from Excluir and
    ''' closes TbMensagem. Any other value skips both checks.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()


            If Comando = 0 Then

                If btn_Novo.Enabled = False Then
                    Exit Sub
                ElseIf btn_Editar.Enabled = False Then
                    ' A failed save does not stop the reset that follows, so the unsaved text is
                    ' discarded anyway.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbMensagem.State = 1 Then TbMensagem.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos de Formulário"

    ''' <summary>
    ''' Closes both recordsets when the form closes and releases them before Libera_Form.
    ''' </summary>
    Private Sub frm_Mensagem_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbMensagem.State = 1 Then TbMensagem.Close()
            TbMensagem = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Guards against losing changes, but only for users with edit rights. The prompt also appears
    ''' on a blank new record, because Controla_Botoes(1) disables btn_Editar. The final e.Cancel
    ''' overwrites the answer: after Yes with a failed save the errors remain and closing is
    ''' blocked, while after No the errors were cleared and closing proceeds.
    ''' </summary>
    Private Sub frm_Mensagem_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            'Verifica Se Existe Usuario X_Alterar Permissão
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                'Verifica se o Botão Editar esta Desabilitado 
                If btn_Editar.Enabled = False Then
                    'Mensagem de Possivél Alteração Não Salvo/ Salvando
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            'Caso Cancelar Cancela o Fechamento do Formulário
                            e.Cancel = True
                            ' Exit Sub skips the ErrorProvider check below, which would otherwise
                            ' overwrite e.Cancel.
                            Exit Sub
                        Case MsgBoxResult.Yes
                            'Caso Sim Tenta fazer o Salvamento
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            'Caso Fechamento Através do Formulário Principal Irá Realizar Dispose e Limpar da Memória
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form is disposed here right
                                ' away.
                                Dispose()
                            End If
                    End Select
                End If
                'Caso tenha ErrorProvider Não Deixa Fechar Enquanto Não For Corrigido ou Senão Existir
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' The single dispatcher for every action, whether typed or sent by a button. Each shortcut
    ''' applies only without Shift, and each branch exits after running its action.
    ''' </summary>
    Private Sub frm_Mensagem_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then 'Novo
                e.Handled = False
                Call Novo(0)
                If txt_Mensagem.Enabled = True Then txt_Mensagem.Focus()
                Exit Sub

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then 'Salvar
                e.Handled = False
                Call Gravar(0)
                Exit Sub

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then 'Pesquisar
                e.Handled = False
                'Verifica Se Existe Permissão X_Alterar E Se o Botão Editar Está Enabled=False Ou Seja Se Existe Alguma Alteração em Aberto
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                    If btn_Editar.Enabled = False Then
                        'Verifica Se o Campo codigo Existe, Realiza Select na Tabela a Procura do Codigo Caso Exista Pergunta Se deseja Salvar Caso Não Nada Faz
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MENSAGENS", "CD_MENSAGEM", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                'Caso Exista ErrorProvider De Alguma Validação Aborta Chamada de Pesquisa 
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' The search form is told which caller and list to use through the shared
                ' frm_Nome. Localizar then loads whatever code the search left in
                ' Codigo_Pesquisado, and if that is 0 nothing changes.
                frm_Nome = Me.Name & "_Mensagem"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
                Call Localizar()
                Exit Sub

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Imprimir
                e.Handled = False
                Call Relatorio()
                Exit Sub

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Editar
                e.Handled = False
                Call Alterar()
                Exit Sub

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then 'Excluir
                e.Handled = False
                Call Excluir()
                Exit Sub

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then 'Cancelar
                e.Handled = False
                ' Focus is moved before Cancelar, so a pending Validating on another field runs
                ' before the screen is reset.
                If txt_Mensagem.Enabled = True Then txt_Mensagem.Focus()
                Call Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then 'Informações de Tabela
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MENSAGENS", "SEL_MENSAGENS")
                Exit Sub

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then 'Sair
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Mensagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Every key press on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Order matters. Permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes. TbMensagem needs its connection and client cursor before any Open, since
    ''' Gravar and Localizar pass no connection.
    ''' </summary>
    Private Sub frm_Mensagem_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbMensagem
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos de Campos"

    Private Sub txt_Mensagem_GotFocus(sender As Object, e As EventArgs) Handles txt_Mensagem.GotFocus

        Try
            ' Shows the field's hint through ComFocus when the box gets focus.
            Call ComFocus(Me, txt_Mensagem, "Nome da Mensagem.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Mensagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Mensagem.KeyPress
        ' Each typed character is passed through Letras with mode 0 before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, 0)
    End Sub
    ''' <summary>
    ''' Marks the message field as required. Unchanged text (equal to txt_DescCampo) is skipped, and
    ''' otherwise a blank value sets an error and a filled one passes an empty message. Gravar,
    ''' FormClosing and the search shortcut all read the result through Verifica_ErrorProvider.
    ''' </summary>
    Private Sub txt_Mensagem_Validating(sender As Object, e As CancelEventArgs) Handles txt_Mensagem.Validating

        Try

            If txt_Mensagem.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Mensagem.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Mensagem, "O Nome da Mensagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Mensagem, "", ErrorIconAlignment.MiddleLeft)
            End If


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos de Botões"
    ''' <summary>
    ''' Each button only sends its configured key, so clicks and keyboard shortcuts share the same
    ''' KeyDown path and the same guards.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try
            ' frm_Chamou is set only for search, marking this form as the caller before the key is
            ' sent.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    Private Sub txt_Mensagem_TextChanged(sender As Object, e As EventArgs) Handles txt_Mensagem.TextChanged

    End Sub
    ''' <summary>
    ''' When another screen opens this form with frm_Nome = "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded after Load has already prepared a blank one.
    ''' </summary>
    Private Sub frm_Mensagem_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Mensagem_LostFocus(sender As Object, e As EventArgs) Handles txt_Mensagem.LostFocus
        Try
            Call SemFocus(Me, txt_Mensagem, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history is available only for a saved record, and it uses frm_Nome to tell the
    ''' log form which screen is asking.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If


    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ' Shows the search hint through ComFocus when the code box gets focus.
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The character code is filtered by Numeros and converted back to a character, so the box
        ' takes digits for the lookup.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' Lets the user jump to a record by typing its code. Example: typing 7 loads record 7 if it
    ''' exists. Otherwise a message is shown, the box is cleared and a blank new record starts.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating

        Try

            'Usando a Excecao Para o Campo, Ele Não é o PK da Tabela e Serve Para Pesquisa...
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                'Txt_BuscaCodigo.Text deve Conter o Campo(Codigo) que será Digitado Na pesquisa
                Dim TbPesquisa As New ADODB.Recordset 'Esta TB Será Utilizada Apenas para Pesquisar o Campo Caso Exista a Tentativa de Pesquisa Por Codigo
                Dim Ds_Sql As String = String.Empty

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Ds_Sql = "SELECT CD_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE (CD_MENSAGEM = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Ds_Sql)
                    Ds_Sql = String.Empty

                    ' RecordCount is usable because the cursor is client side. Codigo_Pesquisado
                    ' is set from the row found, then Localizar loads it and resets the code to 0.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_MENSAGEM").Value
                        Call Localizar()

                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Mensagem.Enabled = True Then txt_Mensagem.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If

                    ' The lookup recordset is only needed for this check, so it is closed and
                    ' released right away.
                    .Close()

                End With

                TbPesquisa = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
