' Maintains rows of TBL_OPERACAO_FISCAL in one form: a record can be loaded by code, inserted,
' edited, copied, deleted or printed, and the buttons follow the user's permissions. Each toolbar
' button that raises a shortcut sends its key through SendKeys, so KeyDown is the one dispatcher
' for Novo, Gravar, Localizar, Alterar, Excluir and Cancelar. Writes go through the shared
' TbOperacaoFiscal cursor and end in Localizar, which reloads the record from SEL_OPERACAO_FISCAL
' and calls Controla_Botoes(4) to return to view mode. A disabled btn_Editar doubles as the state
' flag meaning a new or edited record may be unsaved, and the save prompts test it. Load must read
' permissions before anything calls Controla_Botoes, because that method reads TbPermissoes
' fields.
Imports ADODB

Public Class frm_Contabilidade_Cadastro_de_Complementares

    ''' <summary>
    ''' Cursor on the record being shown or written. Localizar reopens it on SEL_OPERACAO_FISCAL,
    ''' Gravar opens it on TBL_OPERACAO_FISCAL only when it is closed, and Novo(2) and FormClosed
    ''' close it. Load gives it the connection and a client-side cursor location.
    ''' </summary>
    Dim TbOperacaoFiscal As New ADODB.Recordset
    ''' <summary>
    ''' Permission row filled by Get_Permissao_usuario in Load. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR fields gate the buttons, the save prompts and FormClosing, so it must be open
    ''' before any of those run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Snapshot of the screen taken by Carrega_Vetor_Dados_Tela when a record is shown. A single
    ''' element, as declared here and as Controla_Botoes(1) resets it, means there is no snapshot
    ''' yet.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous display of the record. Controla_Botoes(4) passes it to
    ''' Grava_Vetor_Dados_Tela together with the current one only when it holds more than one
    ''' element, and then replaces it with the current one.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    '[+] Carrega_Imagens ------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Carrega_Imagens()
        ' Indexes 0 to 9 follow the order of the standard toolbar buttons in the shared img_Menus
        ' list; copy and history use 31 and 96 from the same list. An index past the end of the
        ' list throws, which leaves the later buttons without an image and sends the message to
        ' Trata_Erros.
        Try
            '=========================================================================================================================================================================================
            ' CARREGA IMAGENS PARA OS BOTÕES
            '=========================================================================================================================================================================================    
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

            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            ' Each Catch in this form reports through Trata_Erros with the exception text, the
            ' current method name found by reflection, and the form name. No Catch here rethrows,
            ' so a failure leaves the form in whatever state the failed step reached.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    '[+] Controla_Botoes ------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ' Comando picks the mode: 1 for a new record, 3 for editing the shown record, 4 for view
        ' mode after a load. Any other value only updates the status text. The DoEvents after the
        ' status text lets the label repaint before the work starts.
        Try
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando

                    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    ' FAZ INCLUSAO
                    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    Case 1
                        ' In case 1 without X_INCLUIR, the fields get Habilita_Campo(2) and saving
                        ' stays off, but the code box still gets a value and the snapshots are
                        ' still reset. With X_INCLUIR, btn_Excluir is enabled, so a record that
                        ' was never saved can be discarded through the 'Cancelar Cadastro?' branch
                        ' of Excluir.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both arrays to one element makes the next case 4 skip
                        ' Grava_Vetor_Dados_Tela, because there is no earlier snapshot of this
                        ' record to compare with.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Disabling btn_Editar puts the form in its unsaved state. Novo,
                        ' Relatorio, the search key and FormClosing test that state before they
                        ' offer to save.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Proposes a code from Busca_MaxItem over CD_OPERACAO_FISCAL. Gravar later
                        ' writes txt_Codigo.Text as the key, while lbl_Cod stays non-numeric until
                        ' Localizar fills it; that difference is how the other methods tell a new
                        ' record from a loaded one.
                        txt_Codigo.Text = Busca_MaxItem("CD_OPERACAO_FISCAL", "TBL_OPERACAO_FISCAL", "")

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        Dim Cancela As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs
                        ' Clearing txt_DescCampo makes the Validating handlers compare against an
                        ' empty value instead of text left from a previous record. Clearing the
                        ' ErrorProvider keeps old errors from blocking the next Gravar.
                        txt_DescCampo = ""
                        frm_Principal.ErrorProvider.Clear()
                        Call Formata_Campos()
                        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------
                        ' ALTERA ITEM
                        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    Case 3
                        ' Without X_ALTERAR, case 3 changes nothing and the form stays in view
                        ' mode. With it, delete is still governed separately by X_EXCLUIR.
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
                        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------
                        ' PESQUISA
                        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    Case 4
                        ' Case 4 is view mode: the fields get Habilita_Campo(2), Novo and Editar
                        ' are offered only as permissions allow, and Salvar, Excluir and Cancelar
                        ' stay off until the user picks an action.
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()
                        Call Formata_Campos()
                        ' Trace: Novo resets Anterior to one element. When Localizar then shows
                        ' record 5, Atual is taken, Anterior's single element skips the logging
                        ' call, and Anterior becomes that snapshot. After an edit, Gravar ends in
                        ' Localizar and a new Atual is taken. If Anterior holds more than one
                        ' element, Grava_Vetor_Dados_Tela receives both the new and the earlier
                        ' snapshot for code lbl_Cod.Text.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_OPERACAO_FISCAL", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Relatorio ------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Relatorio()
        Try
            ' A record that was never saved is saved first, because the report filter needs a
            ' numeric lbl_Cod. If Gravar stops on validation or fails, lbl_Cod is still
            ' non-numeric and no report opens.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' For a loaded record, the save prompt is offered only to users with X_ALTERAR
                ' whose form is in the unsaved state, shown by a disabled btn_Editar.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Chamou = Me.Name
            ' The report filter compares the view's code with lbl_Cod.Text, so code 7 gives
            ' {SEL_OPERACAO_FISCAL.CD_OPERACAO_FISCAL} = 7. frm_Chamou and Ds_Formula_Relatorio
            ' are shared values and are set before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_OPERACAO_FISCAL.CD_OPERACAO_FISCAL} = " + lbl_Cod.Text
            Call Centra_Relatorio("rel_Operacoes_Fiscais.lay", "RELAÇÃO DE OPERAÇÕES FISCAIS.", "Relatório de Operações Fiscais", Nothing, "", 0)
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Alterar --------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Alterar()
        Try
            ' The button state is the guard. The edit key does nothing in view mode without
            ' X_ALTERAR, because Controla_Botoes(4) left btn_Editar off, and nothing while a
            ' record is already being edited or inserted.
            If btn_Editar.Enabled = False Then Exit Sub
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Controla_Botoes(3)
            If txt_Operacao.Enabled = True Then txt_Operacao.Focus()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Cancelar -------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Cancelar()
        Try
            ' With a loaded record, cancelling rereads it from the database through Localizar,
            ' which drops the unsaved edits on screen. With a new record, the form is reset as a
            ' fresh insert through Type_Cast and Controla_Botoes(1), which also proposes a new
            ' code.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Excluir --------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Excluir()
        Try
            ' btn_Excluir is on in insert mode, and in edit mode only with X_EXCLUIR. View mode
            ' keeps it off, so this check stops the key there.
            If btn_Excluir.Enabled = False Then Exit Sub
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter on the prompt keeps the
                ' record. For code 5, the condition passed to Deleta_Dados is (CD_OPERACAO_FISCAL
                ' = 5).
                If MsgBox("Confirma Exclusão do Convênio : " + txt_Operacao.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_OPERACAO_FISCAL", "(CD_OPERACAO_FISCAL = " + lbl_Cod.Text + ")")
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Else
                ' A new record that was never saved has no row in the database, so this branch
                ' only asks whether to discard what was typed.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Novo(2) skips the save prompt of Novo(0) and closes TbOperacaoFiscal. The next
            ' Gravar therefore opens a fresh cursor on TBL_OPERACAO_FISCAL instead of writing
            ' through the one Localizar opened on the removed code.
            Call Novo(2)
            If txt_Operacao.Enabled = True Then txt_Operacao.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    '[+] Gravar ---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Saving is possible only in insert or edit mode with the matching permission.
            ' Controla_Botoes is the only method here that enables btn_Salvar.
            If btn_Salvar.Enabled = False Then Exit Sub
            '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------- '
            SendKeys.Send("{TAB}")
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' The TAB sent just before is queued, and this DoEvents lets it be processed. That
            ' moves focus off the current box so its Validating handler can mark an error before
            ' the ErrorProvider is checked below.
            Application.DoEvents()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Formata_Campos()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If Trim(txt_Operacao.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Nome da Operação Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Both required-field checks run before the ErrorProvider test, so a blank Operacao
            ' and a blank Grupo are marked in one pass. Errors already set by Validating handlers,
            ' such as an unknown state code, also stop the save.
            If Trim(txt_Grupo.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nome do Grupo Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Loading_Inicia(False)
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            With TbOperacaoFiscal
                ' The cursor is opened only when it is closed. After Load or Novo(2), it is opened
                ' here on TBL_OPERACAO_FISCAL for the code in txt_Codigo. After Localizar, it is
                ' still open on the SEL_OPERACAO_FISCAL row, and that cursor receives the edits.
                ' CLng then CStr turns a typed "0012" into 12, and a non-numeric code throws into
                ' the Catch before any query runs.
                If .State = 0 Then
                    Dim Ds_SQL As String = ""
                    Ds_SQL = "SELECT * FROM DBO.TBL_OPERACAO_FISCAL WHERE (CD_OPERACAO_FISCAL = " + CStr(CLng(txt_Codigo.Text)) + ")"
                    .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_SQL = String.Empty
                End If

                ' A non-numeric lbl_Cod marks a new record. AddNew adds a row and sets CD_USUARIO
                ' only then, so an existing row keeps that value and only CD_USUARIOAT changes.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The key is written from txt_Codigo.Text for both new and existing rows.
                .Fields("CD_OPERACAO_FISCAL").Value = txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_OPERACAO_FISCAL").Value = txt_Operacao.Text
                .Fields("DS_GRUPO").Value = txt_Grupo.Text

                ' A non-numeric state code, including an empty box, is stored as null; this
                ' matches txt_UF_Validating, which accepts an empty box. For example, "35" is
                ' stored as given and "" becomes DBNull.
                If IsNumeric(txt_UF.Text) Then
                    .Fields("CD_ESTADO").Value = txt_UF.Text
                Else
                    .Fields("CD_ESTADO").Value = DBNull.Value
                End If

                ' Blank or space-only text is stored as null rather than as an empty string.
                If Trim(txt_Ajuste_Operacao.Text) <> "" Then
                    .Fields("DS_CODIGO_AJUSTE_OPERACAO").Value = txt_Ajuste_Operacao.Text
                Else
                    .Fields("DS_CODIGO_AJUSTE_OPERACAO").Value = DBNull.Value
                End If

                ' The update time comes from Busca_DataHora_Servidor(4), not from the local clock.
                ' Update then writes the pending row.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Codigo_Pesquisado = CLng(txt_Codigo.Text)
            ' Reloading by the saved code refreshes the screen from the view and returns to view
            ' mode. It also reaches the Loading_Fim in Localizar, which closes the Loading_Inicia
            ' started above, and lets Controla_Botoes(4) pass the before and after snapshots on.
            Call Localizar()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' When the failure happens while the cursor is open and on a row, its pending changes
            ' are cancelled so they are not carried into the next Update. A closed cursor, or one
            ' at BOF or EOF, is left as it is.
            If TbOperacaoFiscal.State = 1 AndAlso Not TbOperacaoFiscal.BOF AndAlso Not TbOperacaoFiscal.EOF Then TbOperacaoFiscal.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Localizar ------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado is the shared input. When it is 0, the method returns before
            ' touching the form or the cursor.
            If Codigo_Pesquisado = 0 Then Exit Sub
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Loading_Inicia(False)
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            With TbOperacaoFiscal
                Dim Ds_SQL As String = ""
                ' Closing first lets the same cursor be reused for every load and drops any cursor
                ' Gravar opened on the table. After a load, the cursor always sits on the view
                ' row.
                If .State = 1 Then .Close()
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                Ds_SQL = "SELECT * FROM DBO.SEL_OPERACAO_FISCAL WHERE (CD_OPERACAO_FISCAL = " + CStr(Codigo_Pesquisado) + ")"
                .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Codigo_Pesquisado is cleared right after the query is opened. A later Localizar,
                ' for example from the search key, then needs a newly set code to do anything.
                Codigo_Pesquisado = Nothing
                Ds_SQL = String.Empty
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                If IsNumeric(.Fields("CD_OPERACAO_FISCAL").Value) Then lbl_Cod.Text = .Fields("CD_OPERACAO_FISCAL").Value
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                If IsNumeric(.Fields("CD_OPERACAO_FISCAL").Value) Then txt_Codigo.Text = .Fields("CD_OPERACAO_FISCAL").Value
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                If IsDBNull(.Fields("DS_OPERACAO_FISCAL").Value) = False Then txt_Operacao.Text = .Fields("DS_OPERACAO_FISCAL").Value
                If IsDBNull(.Fields("DS_GRUPO").Value) = False Then txt_Grupo.Text = .Fields("DS_GRUPO").Value
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                If IsDBNull(.Fields("CD_ESTADO").Value) = False Then txt_UF.Text = .Fields("CD_ESTADO").Value
                If IsDBNull(.Fields("DS_CODIGO_AJUSTE_OPERACAO").Value) = False Then txt_Ajuste_Operacao.Text = .Fields("DS_CODIGO_AJUSTE_OPERACAO").Value
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                ' DS_LOGIN, DS_LOGINAT and DS_ESTADO are read from SEL_OPERACAO_FISCAL along with
                ' the table columns. This is why loading reads the view while a new save writes
                ' the table.
                Application.DoEvents()
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_ESTADO").Value) = False Then lbl_UF.Text = .Fields("DS_ESTADO").Value
            End With
            ' Gravar's Loading_Inicia is also closed here, since Gravar ends by calling Localizar.
            ' Storing the active control's text in txt_DescCampo afterwards makes that control's
            ' Validating handler treat the loaded value as unchanged.
            Call Loading_Fim(False)
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Controla_Botoes(4)
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Formata_Campos()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Novo -----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' Comando 0 comes from the New key and from Load; 2 comes from Excluir after a delete
            ' or a discard. Only 0 checks btn_Novo and offers to save, and only 2 closes the
            ' cursor.
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If Comando = 0 Then
                ' In the unsaved state, the user is asked to save first. Answering No drops the
                ' edits. A Gravar that stops on validation still lets the reset below run.
                If Not btn_Novo.Enabled Then Exit Sub
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If Comando = 2 Then
                ' Closing here makes the next Gravar open a new cursor on TBL_OPERACAO_FISCAL.
                ' Novo(0) leaves an open cursor as it is.
                If TbOperacaoFiscal.State = 1 Then TbOperacaoFiscal.Close()
            End If
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Type_Cast(Me)
            ' Type_Cast runs before Controla_Botoes(1), so the code proposed by Busca_MaxItem in
            ' case 1 is written after Type_Cast has run.
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    '[+] Copiar_Registro  -------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Copiar_Registro()
        Try
            ' Copying needs a saved source row, identified by a numeric lbl_Cod.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            ' The new key comes from Busca_MaxItem and also becomes Codigo_Pesquisado, so the
            ' Localizar below shows the copy rather than the source.
            Codigo_Pesquisado = Busca_MaxItem("CD_OPERACAO_FISCAL", "TBL_OPERACAO_FISCAL", "")

            ' A single INSERT ... SELECT on the server copies the description, group, state and
            ' adjustment code from the row with code lbl_Cod.Text. It sets both user columns to
            ' the current user and both dates to the server's GETDATE(). Example: with code 12
            ' shown and Busca_MaxItem returning 40, row 40 is inserted as a copy of 12 and 40 is
            ' then loaded.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_OPERACAO_FISCAL ( CD_OPERACAO_FISCAL, CD_USUARIO, " & _
                                      "            CD_USUARIOAT,       DS_OPERACAO_FISCAL, DS_GRUPO, CD_ESTADO, DS_CODIGO_AJUSTE_OPERACAO, DT_CADASTRO, DT_ATUALIZACAO)" & _
                                      "SELECT   " + CStr(Codigo_Pesquisado) + ", " + CStr(Codigo_Usuario) + ", " + CStr(Codigo_Usuario) + ", " & _
                                      "DS_OPERACAO_FISCAL, DS_GRUPO, CD_ESTADO, DS_CODIGO_AJUSTE_OPERACAO, GETDATE(),   GETDATE()" & _
                                      " FROM DBO.TBL_OPERACAO_FISCAL WHERE (CD_OPERACAO_FISCAL = " + lbl_Cod.Text + ")")

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Localizar loads the copy and returns the form to view mode.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    '[+] Formata_Campos -------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Formata_Campos()
        Try
            ' Formata_Campos only sets the status text, first to the waiting message and then to
            ' Pronto. It is called from Controla_Botoes, Gravar and Localizar.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '--------------------------------------------------------------------------------------------------------------------
    'EVENTOS
    '--------------------------------------------------------------------------------------------------------------------
    '[+] Fechamento do Formulário
    Private Sub frm_Contabilidade_Cadastro_de_Complementares_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Each cursor is closed only when open (State 1) and is then released before
            ' Libera_Form receives the form.
            If TbOperacaoFiscal.State = 1 Then TbOperacaoFiscal.Close()
            TbOperacaoFiscal = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '----------------------------------------------------------------------------------------------------------------
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Fechamento do Formulário
    Private Sub frm_Contabilidade_Cadastro_de_Complementares_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt appears only for users with X_ALTERAR in the unsaved state. The
            ' style adds AbortRetryIgnore (2) and OkCancel (1) to give 3, the Yes/No/Cancel
            ' buttons, so Yes, No and Cancel are the answers matched below. DefaultButton3 makes
            ' Cancel the default.
            If TbPermissoes.Fields("X_Alterar").Value = True Then   'Ver se tem permisao para Alterar
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        ' Cancel keeps the form open and exits before the ErrorProvider check
                        ' below can overwrite e.Cancel.
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        ' No clears the errors, so the check below lets the form close. When the
                        ' MDI parent is closing, the form is also disposed here directly.
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MDIFormClosing Then Dispose()
                    End Select
                End If
                ' After Yes, a Gravar that stopped on validation leaves errors marked, and this
                ' keeps the form open. After No, the cleared provider lets it close. Users without
                ' X_ALTERAR skip the whole block and close without a prompt.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Teclas de Atalho
    Private Sub frm_Contabilidade_Cadastro_de_Complementares_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            '----------------------------------------------------------------------------------------------------------------
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                ' Each shortcut acts only without Shift. Toolbar buttons reach these branches by
                ' sending the matching key through SendKeys. Setting Handled to False leaves the
                ' key for further processing.
                e.Handled = False
                Call Novo(0)
                If txt_Operacao.Enabled = True Then txt_Operacao.Focus()
                '------------------------------------------------------------------------------------------------------------
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)

                '------------------------------------------------------------------------------------------------------------
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                '--------------------------------------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_OPERACAO_FISCAL", "CD_OPERACAO_FISCAL", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                '--------------------------------------------------------------------------------------------------------
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                '--------------------------------------------------------------------------------------------------------
                frm_Nome = Me.Name
                ' frm_Nome is set to this form's name before the search form opens. Localizar then
                ' loads Codigo_Pesquisado, or returns at once if it is 0.
                Call Centra_Pesquisa(frm_PesqContabil_Cadastro_de_Complementares, "frm_Contabilidade_Cadastro_de_Complementares", False, False)
                Call Localizar()
                '------------------------------------------------------------------------------------------------------------
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                '--------------------------------------------------------------------------------------------------------
                Call Alterar()
                '------------------------------------------------------------------------------------------------------------
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                '--------------------------------------------------------------------------------------------------------
                Call Excluir()
                '------------------------------------------------------------------------------------------------------------
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                '--------------------------------------------------------------------------------------------------------
                If txt_Operacao.Enabled = True Then txt_Operacao.Focus()
                ' Focus moves to txt_Operacao before Cancelar reloads or resets the form.
                Call Cancelar()
                '------------------------------------------------------------------------------------------------------------
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                '--------------------------------------------------------------------------------------------------------
                Call Informacao_Tabelas(Me, "TBL_OPERACAO_FISCAL", "SEL_OPERACAO_FISCAL")
                '------------------------------------------------------------------------------------------------------------
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                '--------------------------------------------------------------------------------------------------------
                Me.Close()
                '------------------------------------------------------------------------------------------------------------
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Teclas de Enter
    Private Sub frm_Contabilidade_Cadastro_de_Complementares_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Enter_Tab receives the form and each key press raised on it.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Carregamento do Formulário
    Private Sub frm_Contabilidade_Cadastro_de_Complementares_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions must be read first, because Novo(0) at the end calls Controla_Botoes,
            ' which reads TbPermissoes fields.
            Call Get_Permissao_usuario(TbPermissoes, Me)
            '-------------------------------------------------------------------------------------------
            'FUNCOES
            '-------------------------------------------------------------------------------------------
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            '-------------------------------------------------------------------------------------------
            'RECORDSETDs
            '-------------------------------------------------------------------------------------------
            TbOperacaoFiscal.ActiveConnection = ConexaoBd.CnBanco
            ' The connection and client-side cursor location are set once here. Localizar and
            ' Gravar later open TbOperacaoFiscal without naming a connection, so they depend on
            ' this. Novo(0) then starts the form as a new record when btn_Novo is enabled.
            TbOperacaoFiscal.CursorLocation = CursorLocationEnum.adUseClient
            '-------------------------------------------------------------------------------------------
            Call Novo(0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Operação
    '[+][?]
    Private Sub txt_Operacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operacao.GotFocus
        ' ComFocus and SemFocus are called on entering and leaving each text box. They receive a
        ' hint text and a mode number: 0 here and for txt_Codigo, 1 for txt_UF.
        Call ComFocus(Me, txt_Operacao, "Nome da Operação.", 0)
    End Sub
    '[END][?]
    '[+][?]
    Private Sub txt_Operacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operacao.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    '[END][?]
    '[+][?]
    Private Sub txt_Operacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operacao.LostFocus
        Call SemFocus(Me, txt_Operacao, 1)
    End Sub
    '[END][?]
    '[+][?]
    Private Sub txt_Operacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operacao.Validating
        Try
            ' The check is skipped when the text equals txt_DescCampo. Otherwise, a blank name
            ' sets the error and any other text clears it; Gravar's Verifica_ErrorProvider check
            ' later reads that state.
            If txt_Operacao.Text = txt_DescCampo Then Exit Sub
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If Trim(txt_Operacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "O Nome da Operação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
            End If
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '[+][?]

    '[+] Botao Menu - Novo
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends, wrapped in braces, the key named by Busca_Descricao_Tecla
            ' for its shortcut code. A click therefore runs the same KeyDown branch as the
            ' keyboard shortcut.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Botao Menu - Editar
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Routed through KeyDown, which calls Alterar.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Botao Menu - Excluir
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            ' Routed through KeyDown, which calls Excluir.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Botao Menu - Localizar
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            ' frm_Chamou is set before the key is sent, so the shared value names this form when
            ' the search branch runs.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Botao Menu - Salvar
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' Routed through KeyDown, which calls Gravar(0).
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Botao Menu - Cancelar
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            ' Routed through KeyDown, which moves focus and calls Cancelar.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Botao Menu - Ajuda
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Botao Menu - Informacao
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Routed through KeyDown, which calls Informacao_Tabelas with the table and its view.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Botao Menu - Sair
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Routed through KeyDown, which closes the form and so raises FormClosing and its save
            ' prompt.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Mostrar Tela
    Private Sub frm_Contabilidade_Cadastro_de_Complementares_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When frm_Nome is CHAMOU_CADASTRO and Codigo_Pesquisado is positive, the record is
            ' loaded once the form is visible. Otherwise the form stays as Load left it.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"    'Puxar opcao do menu principal
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
 
    '[+] Copiar Registro
    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        ' No Try here; Copiar_Registro has its own.
        Call Copiar_Registro()
    End Sub

    '[+] Histórico de Alterações do Registro
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History opens only for a saved record, with frm_Nome set to this form's name before
        ' frm_PesqLog_Alteracoes is shown.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    ' EVENTO PARA DEFINIR AS IMPRESSÕES DO CADASTRO ATUAL
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Relatorio sets frm_Chamou again before it prints.
            frm_Chamou = Me.Name
            Call Relatorio()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '[+] Codigo ---------------------------------------------------------------------------------------------------------
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ' A code typed here is used only to search for an existing record.
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The character code is passed to Numeros, and the number it returns is turned back into
        ' the character that is kept.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Unchanged text or an inactive form skips the lookup. A non-numeric or empty code
            ' also skips it and only resets the status text.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Verifica_Formulario_Ativo(Me) = False Then Exit Sub
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_Codigo.Text) Then
                ' A separate, short-lived recordset does the lookup so that TbOperacaoFiscal does
                ' not move. It is closed and released at the end of this block.
                Dim TbCod As New ADODB.Recordset
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                With TbCod
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    Dim SQL As String
                    SQL = "SELECT CD_OPERACAO_FISCAL FROM DBO.TBL_OPERACAO_FISCAL WHERE (CD_OPERACAO_FISCAL = " + txt_Codigo.Text + ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbCod, SQL)
                    SQL = String.Empty
                    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    If .RecordCount > 0 Then
                        ' A code that exists is loaded through Localizar, just like a search
                        ' result.
                        Codigo_Pesquisado = .Fields("CD_OPERACAO_FISCAL").Value
                        Call Localizar()
                    Else
                        ' A missing code is never created. The box is cleared; a loaded record is
                        ' replaced by a new one through Novo(0), while a new record gets a freshly
                        ' proposed code from Busca_MaxItem.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Operacao.Enabled = True Then txt_Operacao.Focus()
                        txt_Codigo.Text = ""
                        If IsNumeric(lbl_Cod.Text) Then Call Novo(0) Else txt_Codigo.Text = Busca_MaxItem("CD_OPERACAO_FISCAL", "TBL_OPERACAO_FISCAL", "")
                    End If
                    .Close()
                End With
                TbCod = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' [+] uf		
    '[+]		
    Private Sub txt_UF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF.GotFocus
        ' ComFocus gets mode 1 for the state box, unlike the 0 used for txt_Operacao and
        ' txt_Codigo.
        Call ComFocus(Me, txt_UF, "Código do Estado / UF.", 1)
    End Sub
    '[END]	
    '[+]		
    Private Sub txt_UF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF.LostFocus
        Call SemFocus(Me, txt_UF, 1)
    End Sub
    '[END]	
    '[+]		
    Private Sub txt_UF_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UF.KeyDown
        Try
            ' The search key in this box opens the same state search as btn_UF.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_UF_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '[END]
    '[+]
    Private Sub txt_UF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF.KeyPress
        ' Filtered through Numeros in the same way as txt_Codigo.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    '[END]
    '[+]	
    Private Sub txt_UF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Try
            If txt_UF.Text = txt_DescCampo Then Exit Sub
            '------------------------------------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_UF.Text) Then
                ' A numeric code is checked against TBL_ENDERECO_ESTADOS. Empty or other text
                ' clears the label and the error, and Gravar then stores CD_ESTADO as null.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Application.DoEvents()
                '--------------------------------------------------------------------------------------------------------------------------------------
                Dim TbEstado As New ADODB.Recordset
                With TbEstado
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '----------------------------------------------------------------------------------------------------------------------------------
                    Dim SQL As String
                    SQL = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " + txt_UF.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEstado, SQL)
                    SQL = String.Empty
                    '----------------------------------------------------------------------------------------------------------------------------------
                    If .RecordCount = 0 Then
                        ' An unknown code marks the box and sets e.Cancel, which keeps focus in
                        ' txt_UF until the code is corrected or emptied. A known code shows
                        ' DS_ESTADO in lbl_UF and clears the error.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UF.Text = .Fields("DS_ESTADO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbEstado = Nothing
            Else
                lbl_UF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '[END]	
    '[+]	
    Private Sub btn_UF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UF.Click
        Try
            ' frm_Nome gets this form's name plus _Estados, giving
            ' frm_Contabilidade_Cadastro_de_Complementares_Estados. It is set before the
            ' three-column search form opens with frm_Estados.
            frm_Nome = Me.Name & "_Estados"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '[END]

End Class
