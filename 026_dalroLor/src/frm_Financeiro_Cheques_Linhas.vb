' Maintains rows of TBL_FINANCEIRO_CHEQUES_LINHAS, each holding a code, a line name and a group,
' on a Windows Forms screen backed by ADODB recordsets. Most toolbar buttons send the matching
' shortcut key, so the KeyDown handler dispatches every action to Novo, Gravar, Localizar,
' Alterar, Excluir, Cancelar or Relatorio. Controla_Botoes sets field and button enablement from
' the permission row in TbPermissoes, which Load fills first. It works in three modes: 1 for a new
' record, 3 for editing and 4 for a displayed record. TbLinha_Cheque keeps the row that Localizar
' loaded, so Gravar can update it in place. Two snapshot arrays of the screen values let mode 4
' record change history for a record that is displayed again.
Imports System.ComponentModel

Public Class frm_Financeiro_Cheques_Linhas
    ''' <summary>
    ''' TbLinha_Cheque holds the currently displayed row, or an empty cursor for adding.
    ''' TbPermissoes holds this user's X_INCLUIR, X_EXCLUIR and X_ALTERAR flags for this form. Both
    ''' snapshot arrays start with one element, and Controla_Botoes treats a length of 1 as having
    ''' no baseline.
    ''' </summary>
    Dim TbLinha_Cheque As New ADODB.Recordset, TbPermissoes As New ADODB.Recordset, Vetor_Dados_Atual(0) As String, Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form and the current user and marks the title read-only
    ''' when none of the three flags is set. Load obtains permissions through Get_Permissao_Usuario
    ''' instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim SQL_Permissao As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL_Permissao)

            SQL_Permissao = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Each index is a position in the shared frm_Principal.img_Menus list, so reordering
            ' that list changes the icons shown here.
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
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mode 1 prepares a new record, 3 opens the displayed record for editing and 4 shows a saved
    ''' record. Any other value changes nothing unless the user is read-only. Editing state is read
    ''' elsewhere from btn_Editar being disabled.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three permissions gets locked fields and no Novo, Salvar,
            ' Editar or Excluir, whatever mode was requested.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Habilita_Campo(1) accompanies enabling Save and Habilita_Campo(2)
                        ' accompanies disabling it, so the first opens the fields for input and
                        ' the second locks them.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Dropping both snapshots means a new record writes no history on its
                        ' first pass through mode 4.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' This code is only a preview of the next free value. Gravar checks it
                        ' again before inserting, because another session may take it first.
                        txt_Codigo.Text = Busca_MaxItem("CD_LINHA", "TBL_FINANCEIRO_CHEQUES_LINHAS", "")
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without X_ALTERAR, mode 3 leaves every control as it was.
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

                    Case 4
                        ' Mode 4 locks the fields and offers Novo and Editar only as the
                        ' permissions allow, so a displayed record cannot be saved until Editar is
                        ' used.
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

                        ' Takes a snapshot of the current screen values. History is written only
                        ' when an earlier snapshot exists. Example: Localizar loads code 7 and
                        ' finds no baseline, so nothing is written and the snapshot becomes the
                        ' baseline. After an edit and save, Gravar calls Localizar again for code
                        ' 7 and keeps the baseline. Mode 4 then passes the new and old arrays to
                        ' Grava_Vetor_Dados_Tela.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CHEQUES_LINHAS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        ' The current snapshot becomes the baseline for the next save of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' A record that has never been saved is saved before printing. If the code is still
            ' not numeric afterwards, no report is built.
            If Not IsNumeric(txt_Codigo.Text) Then
                Call Gravar(0)

                If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            Else
                ' A user who can alter records and is in the middle of an edit may choose to save
                ' before the report reads the database.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula limits the printed report to the code shown on the screen.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CHEQUES_LINHAS.CD_LINHA} = " & txt_Codigo.Text

            Centra_Relatorio("rel_Financeiro_Cheques_Linhas.lay", "RELAÇÃO DE LINHAS DE CHEQUE CADASTRADAS.", "Relatório de Linhas de Cheque Cadastradas", Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The button's enabled state carries both permission and mode, so the shortcut key
            ' cannot start an edit that the toolbar would refuse.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Linha.Enabled = True Then txt_Linha.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A code that already exists in the table is reloaded from the database, which
            ' discards unsaved edits. Any other code clears the screen and returns to new-record
            ' mode.
            If IsNumeric(txt_Codigo.Text) AndAlso Verifica_Existe(txt_Codigo.Text, "TBL_FINANCEIRO_CHEQUES_LINHAS", "CD_LINHA", 0) Then
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' The shortcut key respects the same enablement as the button.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A numeric code is treated as a stored row and deleted after a prompt whose default
            ' answer is No. A non-numeric code only asks whether to abandon the unsaved entry.
            If IsNumeric(txt_Codigo.Text) Then
                If MsgBox("Confirma Exclusão da Linha do Cheque : " & txt_Linha.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_FINANCEIRO_CHEQUES_LINHAS", "(CD_LINHA = " & txt_Codigo.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Novo(2) closes TbLinha_Cheque, so the next save opens a fresh cursor and adds a row
            ' instead of touching the deleted one.
            Call Novo(2)

            If txt_Linha.Enabled = True Then txt_Linha.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is saved unless Save is enabled, which happens only in modes 1 and 3. On success,
    ''' Localizar reloads the row and mode 4 disables Save again. Callers test btn_Salvar afterwards
    ''' to tell whether the save completed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Força a Função "Validating" dos Componentes desta Tela
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A new record that has no code yet receives the next free one before validation runs.
            If Not IsNumeric(txt_Codigo.Text) Then txt_Codigo.Text = Busca_MaxItem("CD_LINHA", "TBL_FINANCEIRO_CHEQUES_LINHAS", "")

            If Trim(txt_Linha.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "Nome da Linha do Cheque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Grupo.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nome do Grupo do Cheque é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The check covers errors set by both required-field tests and by the Validating
            ' handlers. Any remaining error blocks the save and moves focus to the first faulty
            ' control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbLinha_Cheque
                ' A closed cursor means no row is loaded, for example after Load or Novo(2). It is
                ' opened on code 0 only to act as the target for AddNew.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_LINHAS WHERE (CD_LINHA = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' A code that the recordset does not hold is inserted and stamped with its creator;
                ' if that code was taken meanwhile, a fresh one is assigned. The row loaded by
                ' Localizar for this same code is updated.
                Dim Linha_Carregada As Boolean = Not (.BOF Or .EOF) AndAlso CStr(.Fields("CD_LINHA").Value) = txt_Codigo.Text
                If Not Linha_Carregada Then
                    If Verifica_Existe(txt_Codigo.Text, "TBL_FINANCEIRO_CHEQUES_LINHAS", "CD_LINHA", 0) Then txt_Codigo.Text = Busca_MaxItem("CD_LINHA", "TBL_FINANCEIRO_CHEQUES_LINHAS", "")
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The code is written on updates as well. For a loaded row this is the same value.
                .Fields("CD_LINHA").Value = txt_Codigo.Text
                ' CD_USUARIO is set only on insert, while CD_USUARIOAT and DT_ATUALIZACAO are set
                ' on every save.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_LINHA").Value = txt_Linha.Text
                .Fields("DS_GRUPO").Value = txt_Grupo.Text

                ' The timestamp comes from the database server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading through Localizar refreshes the dates and login labels from the view and
            ' runs mode 4. Mode 4 disables Save, writes history and sets the new baseline.
            Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' A failed save cancels the pending changes on the cursor, so the half-written values
            ' are not sent by a later Update. A state of 1 is adStateOpen.
            If TbLinha_Cheque.State = 1 AndAlso Not TbLinha_Cheque.BOF AndAlso Not TbLinha_Cheque.EOF Then TbLinha_Cheque.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the code to load from the shared Codigo_Pesquisado, where a value of 0 means nothing
    ''' to load. Localizar clears it after opening the cursor, so a stale value cannot reload a
    ''' record later.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' A different record starts without a baseline, so its first load writes no history.
            If lbl_Cod.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)

            ' The screen is reset before the row is read because the fields below are filled only
            ' when the database value is present.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbLinha_Cheque
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' The query reads the SEL_ view, which adds the creator and updater login columns
                ' to the table's fields. The cursor stays open with a pessimistic lock so that
                ' Gravar can update this same row.
                Dim SqlAux As String = "SELECT * FROM DBO.SEL_FINANCEIRO_CHEQUES_LINHAS WHERE (CD_LINHA = " & Codigo_Pesquisado & ")"
                .Open(SqlAux, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                SqlAux = String.Empty

                ' When the code is not found, the screen switches to mode 4 and the code box
                ' receives the next free code. The other fields keep whatever the reset left.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)

                    txt_Codigo.Text = Busca_MaxItem("CD_LINHA", "TBL_FINANCEIRO_CHEQUES_LINHAS", "")
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_LINHA").Value) Then lbl_Cod.Text = .Fields("CD_LINHA").Value
                If IsNumeric(.Fields("CD_LINHA").Value) Then txt_Codigo.Text = .Fields("CD_LINHA").Value
                If Not IsDBNull(.Fields("DS_LINHA").Value) Then txt_Linha.Text = .Fields("DS_LINHA").Value
                If Not IsDBNull(.Fields("DS_GRUPO").Value) Then txt_Grupo.Text = .Fields("DS_GRUPO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' The focused control's text is recorded as the unchanged value. The Validating
            ' handlers compare against it and skip their checks when nothing was typed.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request. It is ignored while Novo is disabled, and during an edit it
    ''' offers to save first. Comando 2 comes from Excluir and closes the cursor holding the deleted
    ''' row. Every path ends in mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        ' Save still being enabled means Gravar did not complete, so the user's
                        ' input stays on screen rather than being cleared.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then If TbLinha_Cheque.State = ADODB.ObjectStateEnum.adStateOpen Then TbLinha_Cheque.Close()

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Linhas_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Both recordsets are closed and released before Libera_Form handles the form itself.
            If TbLinha_Cheque.State = ADODB.ObjectStateEnum.adStateOpen Then TbLinha_Cheque.Close()
            TbLinha_Cheque = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Linhas_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Unsaved-change handling applies only to users who can alter records. An edit in
            ' progress is recognised by Editar being disabled.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    ' The default button is Cancel, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbYesNoCancel + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True

                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                            ' A save that did not complete keeps the form open with its input.
                            If btn_Salvar.Enabled And Not btn_Editar.Enabled Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user discards the changes.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If

                ' Even after saving or discarding, the form stays open while any control still
                ' shows a validation error. After No the errors have just been cleared, so closing
                ' goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Linhas_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shortcut codes come from the shared Cd_* settings, and only unshifted keys act.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Call Novo(0)

                If txt_Linha.Enabled = True Then txt_Linha.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching during an edit of a stored record, the user may save, with No
                ' as the default. Declining clears the error marks so the check below does not
                ' block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_CHEQUES_LINHAS", "CD_LINHA", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome tells the shared search form which lookup to run. Localizar then loads
                ' whatever code the search left in Codigo_Pesquisado, and does nothing if that
                ' value is 0.
                frm_Nome = Me.Name & "_Linha"

                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Cheques_Linhas", False, False)

                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus moves to the name field before Cancelar reloads or resets the screen.
                If txt_Linha.Enabled = True Then txt_Linha.Focus()

                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_LINHAS", "SEL_FINANCEIRO_CHEQUES_LINHAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Linhas_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Linhas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            ' Permissions must load first, because Controla_Botoes, Relatorio, FormClosing and
            ' KeyDown all read TbPermissoes fields.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)


            ' The data cursor is bound to the shared connection before Novo runs. Gravar and
            ' Localizar open it later without passing a connection.
            With TbLinha_Cheque
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Novo(0) puts the screen into new-record mode with the next free code.
            Call Novo(0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Linha_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Linha.GotFocus
        Call ComFocus(Me, txt_Linha, "Nome da Linha de Cheque.", 0)
    End Sub

    Private Sub txt_Linha_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Linha.LostFocus
        Call SemFocus(Me, txt_Linha, 1)
    End Sub

    Private Sub txt_Linha_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Linha.KeyPress
        ' Letras filters or transforms each typed character before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Linha_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Linha.Validating
        Try
            ' Text unchanged since focus skips validation. Otherwise an empty name sets the error
            ' mark and a non-empty one clears it through the empty message.
            If txt_Linha.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Linha.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "O Nome da Linha do Cheque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Nome do Grupo de Cheque.", 0)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Uses the same character filter as the line name field.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Grupo.Validating
        Try
            ' Same rule as the name field: unchanged text is not checked, and an empty group name
            ' sets the error mark.
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Grupo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "O Nome do Grupo do Cheque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            ' The button sends its shortcut key, so buttons and keyboard shortcuts share the
            ' KeyDown path and its guards.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search shortcut is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Linhas_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            ' A screen opened with frm_Nome set to "CHAMOU_CADASTRO" loads the code passed in
            ' Codigo_Pesquisado as soon as it is shown.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only while a stored record is displayed. frm_Nome tells the log
        ' viewer which form's changes to list.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código da Linh.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros maps each typed character code, so the code box receives only what it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo.LostFocus
        Try
            Call SemFocus(Me, txt_Codigo, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Typing a code that exists loads that record. An unknown numeric code leaves the screen as it
    ''' is, and that code is then used if the entry is saved as new.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim TbLocal As New ADODB.Recordset, SQL As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbLocal
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT CD_LINHA FROM DBO.TBL_FINANCEIRO_CHEQUES_LINHAS WHERE (CD_LINHA = " & txt_Codigo.Text & ")"

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocal, SQL)

                SQL = String.Empty

                With TbLocal
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_LINHA").Value
                        Call Localizar()
                    End If

                    ' The lookup cursor is closed and released whether or not the code was found.
                    .Close()
                End With

                TbLocal = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
