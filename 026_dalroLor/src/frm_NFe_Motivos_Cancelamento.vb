' Maintains the records of TBL_NFE_MOTIVOS_CANCELAMENTO: creating, loading, editing, deleting,
' printing and searching them. Toolbar clicks are turned into key presses with SendKeys, so every
' action runs through the KeyDown handler and then into Novo, Gravar, Localizar, Alterar, Excluir,
' Cancelar or Relatorio. TbPermissoes holds the user's include, alter and delete flags, and it
' must be filled at Load before anything reads it. A numeric lbl_Cod marks a saved record, while a
' non-numeric one marks a new record. A disabled btn_Editar marks an edit or insert in progress.
' The shared Codigo_Pesquisado carries the code for Localizar to load.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ADODB

Public Class frm_NFe_Motivos_Cancelamento

    ''' <summary>
    ''' Recordset for the displayed record, bound at Load to CnBanco with a client-side cursor.
    ''' Localizar opens it on the SEL view for one code. Gravar opens it on an empty query when it
    ''' is closed. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbMotivo As New ADODB.Recordset

    ''' <summary>
    ''' Passed to Get_Permissao_Usuario at Load. Controla_Botoes, Relatorio, KeyDown and FormClosing
    ''' then read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields, so it must be open before any of
    ''' them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    '******************** Variáveis para Auditoria ***************************************
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Reads this user's permission row for this form name and adds " - SOMENTE LEITURA" to the
    ''' title when include, delete and alter are all False. No return value is assigned, so the Byte
    ''' result is 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The filter pairs the form's Name with the user code, so a renamed form would match
            ' no permission row.
            Dim sSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " &
                      Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, sSql)
            sSql = String.Empty

            ' VB's And does not short-circuit, so all three fields are read. Read-only applies
            ' only when none of the three rights is granted.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Copies icons from the main form's shared image list, using indices 0 to 9 in toolbar order
    ''' and 96 for the history button. A missing index throws, and the buttons after it keep no
    ''' image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 sets up a blank new record, 3 switches to editing and 4 sets viewing after a load.
    ''' Other values only update the status text. The first branch overrides Comando: a user without
    ''' include, delete or alter rights gets field mode 2 and disabled buttons, and mode 4's audit
    ''' step is never reached.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            ElseIf Comando = 1 Then

                ' In new mode btn_Excluir stays enabled because Excluir treats a non-numeric code
                ' as "cancel this new entry" rather than a delete.
                If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                    Call Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Excluir.Enabled = True

                Else
                    Call Habilita_Campo(2, Me)
                    btn_Salvar.Enabled = False
                    btn_Excluir.Enabled = False
                End If

                ' The one-element arrays make mode 4's Length > 1 test skip auditing the first
                ' record loaded after a new or cleared screen.
                ReDim Vetor_Dados_Atual(0)
                ReDim Vetor_Dados_Anterior(0)

                ' Other methods read a disabled btn_Editar as "unsaved changes may exist":
                ' Relatorio, Novo, KeyDown and FormClosing all ask to save in that state.
                btn_Novo.Enabled = False
                btn_Editar.Enabled = False
                btn_Cancelar.Enabled = True
                frm_Principal.ErrorProvider.Clear()

            ElseIf (Comando = 3) Then

                ' Without alter rights nothing changes here, so the buttons stay as mode 4 left
                ' them and Cancelar stays disabled.
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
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

            ElseIf (Comando = 4) Then

                ' Viewing mode: fields are locked, and New or Edit is offered only when the
                ' matching right is granted.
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

                '******************************** Código para Auditoria ***********************
                Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                ' Example: Localizar after Novo finds Vetor_Dados_Anterior with one element, so it
                ' skips writing and stores the new snapshot. After an edit and Gravar, Localizar
                ' compares the reloaded screen against that stored snapshot and records the
                ' differences under lbl_Cod.
                If Vetor_Dados_Anterior.Length > 1 Then
                    Call Grava_Vetor_Dados_Tela(Me, "TBL_NFE_MOTIVOS_CANCELAMENTO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                End If
                ' This assigns the array reference rather than a copy. That works because the next
                ' mode 4 replaces Vetor_Dados_Atual with a new array from
                ' Carrega_Vetor_Dados_Tela.
                Vetor_Dados_Anterior = Vetor_Dados_Atual

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is saved before printing. An unsaved new record is saved first, and
    ''' printing stops if it still has no numeric code, for example when validation fails. A saved
    ''' record in edit mode prompts to save when the user has alter rights.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If IsNumeric(Me.lbl_Cod.Text) = False Then
                Call Gravar(0)
                ' Gravar sets lbl_Cod only after a successful insert, so a code that is still
                ' non-numeric means the save did not happen.
                If (IsNumeric(Me.lbl_Cod.Text) = False) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' Passes the print-settings form to Centra_Pesquisa_Sem_Maximizar before the report is
            ' configured.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Restricts the report to the displayed code. For example, code 7 gives
            ' {SEL_NFE_MOTIVOS_CANCELAMENTO.CD_MOTIVO} = 7.
            Ds_Formula_Relatorio = "{SEL_NFE_MOTIVOS_CANCELAMENTO.CD_MOTIVO} = " & Me.lbl_Cod.Text

            Call Centra_Relatorio("rel_NFe_Motivos_Cancelamento.lay", "RELAÇÃO DE MOTIVOS DE CANCELAMENTO NF-e.", "Relatório de Motivos de Cancelamento NF-e", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The btn_Editar guard stops the keyboard shortcut from entering edit mode when the button is
    ''' disabled, whether by permissions or because editing has already started.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)
            If Me.txt_Motivo.Enabled Then
                Me.txt_Motivo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits by reloading the saved row from the database. A record never saved is cleared
    ''' and returned to new mode instead. Codigo_Pesquisado is set because Localizar reads only that
    ''' shared variable.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = Me.lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' A saved record is deleted by CD_MOTIVO after a confirmation that defaults to No. An unsaved
    ''' one is only abandoned after its own confirmation. Both paths end in Novo(2), which closes
    ''' TbMotivo and shows a blank new record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Motivo : " & Me.txt_Motivo.Text & "?",
                      vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_NFE_MOTIVOS_CANCELAMENTO", "(CD_MOTIVO = " & Me.lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Comando 2 skips the btn_Novo guard and the save prompt that Novo(0) applies.
            Call Novo(2)

            If Me.txt_Motivo.Enabled Then
                Me.txt_Motivo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Validates txt_Motivo, then inserts or updates through TbMotivo, and finally reloads through
    ''' Localizar so the code, dates and login names come back from the view. A TAB keystroke is
    ''' sent first to move focus off the field being typed in.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Respects the same permission and mode state as the Save button, so the shortcut
            ' cannot save when saving is disabled.
            If Me.btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            '**********************************************************************************************************************
            SendKeys.Send("{TAB}")

            '************************ Validação de Campos Obrigatórios *************************************************************

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Both rules target txt_Motivo. Len counts spaces, so fifteen spaces pass the length
            ' rule but fail the Trim rule, while "CANCELADO" (9 characters) fails only the length
            ' rule.
            If Trim(txt_Motivo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo, "Nome do Motivo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Len(txt_Motivo.Text) < 15 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo, "O Motivo Deve Conter no Mínimo 15 Caracteres!", ErrorIconAlignment.MiddleLeft)
            End If

            ' Errors set earlier by txt_Motivo_Validating also count here, so any pending error
            ' blocks the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            With TbMotivo
                ' A closed recordset, as after Novo(2) or at first use, is opened on a query
                ' filtered to CD_MOTIVO = 0 to get an updatable set for AddNew. An open one still
                ' holds the row from Localizar, so the assignments below update that row.
                If .State = 0 Then 'Se o Recordset Estiver Fechado
                    Dim sSql As String = "SELECT * FROM DBO.TBL_NFE_MOTIVOS_CANCELAMENTO " &
                      "WHERE (CD_MOTIVO = 0)"
                    .Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    sSql = String.Empty
                End If

                ' Only inserts set the creator CD_USUARIO. Updater, text and update date are
                ' written on both insert and update.
                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_MOTIVO").Value = Me.txt_Motivo.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The new identity must be read after Update and before Localizar, which can only load
            ' by code.
            If IsNumeric(Me.lbl_Cod.Text) = False Then
                Me.lbl_Cod.Text = Busca_Identity("TBL_NFE_MOTIVOS_CANCELAMENTO")
            End If

            ' Reloading sets mode 4, which also writes the audit comparison for this save.
            Codigo_Pesquisado = Me.lbl_Cod.Text

            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Pending changes are discarded only when the recordset is open (State 1) and on a
            ' row. This stops a failed AddNew or edit from carrying into the next save.
            If TbMotivo.State = 1 AndAlso Not TbMotivo.BOF AndAlso Not TbMotivo.EOF Then TbMotivo.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A Codigo_Pesquisado of 0 means there is nothing to load. It is reset to 0 after the query,
    ''' so a later Shown or search does not reload a stale code.
    ''' </summary>
    Private Sub Localizar()
        Try

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            With TbMotivo

                ' ADO will not Open a recordset that is already open, so the previous row is
                ' closed first.
                If .State = 1 Then .Close()

                Dim sSql As String = "SELECT * FROM DBO.SEL_NFE_MOTIVOS_CANCELAMENTO " &
                      "WHERE (CD_MOTIVO = " & Codigo_Pesquisado & ")"
                .Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                Codigo_Pesquisado = 0
                sSql = String.Empty

                ' If no row matches, reading Fields at EOF raises an ADO error that reaches
                ' Trata_Erros, and the screen stays as Type_Cast left it.
                If IsNumeric(.Fields("CD_MOTIVO").Value) Then Me.lbl_Cod.Text = .Fields("CD_MOTIVO").Value
                If IsDBNull(.Fields("DS_MOTIVO").Value) = False Then Me.txt_Motivo.Text = .Fields("DS_MOTIVO").Value

                ' Dates are copied only when they parse as dates. Otherwise the labels keep the
                ' values Type_Cast left.
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Records the focused control's text; txt_Motivo_Validating compares against it to
            ' skip validation when the value has not changed.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request, so it honours btn_Novo and offers to save unsaved work. Comando
    ''' 2 follows a deletion. Other values skip both checks and only reset the screen.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then

                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If

                End If

            End If

            ' After a deletion the open recordset still points at the removed row. Closing it
            ' makes Gravar reopen the empty query for the next insert.
            If (Comando = 2) Then
                If TbMotivo.State = 1 Then TbMotivo.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets only when open (State 1), since closing a closed recordset raises an
    ''' error, then drops the references and calls Libera_Form.
    ''' </summary>
    Private Sub frm_NFe_Motivos_Cancelamento_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            If (TbMotivo.State = 1) Then TbMotivo.Close()
            TbMotivo = Nothing

            If (TbPermissoes.State = 1) Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The prompt appears only for users with alter rights, and only while btn_Editar is disabled.
    ''' Cancel keeps the form open, Yes saves, and No clears errors and disposes the form when the
    ''' MDI parent is closing. ADO field names are case-insensitive, so "X_Alterar" matches
    ''' X_ALTERAR.
    ''' </summary>
    Private Sub frm_NFe_Motivos_Cancelamento_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel +
                                       vbDefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel

                            e.Cancel = True
                            Exit Sub

                        Case Is = MsgBoxResult.Yes

                            Call Gravar(0)

                        Case Is = MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select

                End If
                ' Any remaining error keeps the form open. For example, choosing Yes with a reason
                ' of 10 characters makes Gravar set an error, so the close is cancelled.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches each action key when Shift is not held (e.Shift is Boolean, so = 0 means False).
    ''' The toolbar buttons reach this handler through SendKeys, so mouse and keyboard share one
    ''' path.
    ''' </summary>
    Private Sub frm_NFe_Motivos_Cancelamento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Call Novo(0)

                If Me.txt_Motivo.Enabled Then
                    Me.txt_Motivo.Focus()
                End If

                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)

                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching, unsaved work gets a save prompt if Verifica_Localizar returns
                ' True for the current code. Answering No clears the errors so the check below
                ' does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If Me.btn_Editar.Enabled = False Then

                        If Verifica_Localizar(Me.lbl_Cod.Text, "TBL_NFE_MOTIVOS_CANCELAMENTO", "CD_MOTIVO", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If

                    End If

                End If

                ' Leftover validation errors block the search so the invalid screen is not
                ' overwritten.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqNFe_Motivos_Cancelamento, "frm_NFe_Motivos_Cancelamento", False, False)

                ' Loads whatever code the search form left in Codigo_Pesquisado. A value of 0
                ' leaves the screen unchanged.
                Call Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Call Relatorio()

                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Call Alterar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Call Excluir()

                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If Me.txt_Motivo.Enabled Then
                    Me.txt_Motivo.Focus()
                End If
                ' Focus moves to txt_Motivo first so the field is active once Cancelar reloads or
                ' clears the screen.
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table name and the view name, since the screen writes to the
                ' table and reads from the view.
                Call Informacao_Tabelas(Me, "TBL_NFE_MOTIVOS_CANCELAMENTO", "SEL_NFE_MOTIVOS_CANCELAMENTO")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing goes through FormClosing, which may ask to save or cancel the close.
                Me.Close()
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NFe_Motivos_Cancelamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try
            ' Every key press goes through Enter_Tab together with the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frm_NFe_Motivos_Cancelamento_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try

            ' Permissions are loaded first because Novo(0) below calls Controla_Botoes, which
            ' reads TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            '-----------------Adaptação--------------------------------------------------
            With TbMotivo
                ' Connection and client cursor must be set before Localizar or Gravar call Open
                ' without a connection argument.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Runs last so the screen starts as a blank new record with buttons set from the
            ' permissions loaded above.
            Call Novo(0)  'Posiciona o Formulário no Modo Adicionar/Novo Cadastro

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motivo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Motivo.GotFocus
        Call ComFocus(Me, txt_Motivo, "Nome do Motivo.", 0)
    End Sub

    Private Sub txt_Motivo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Motivo.LostFocus
        Call SemFocus(Me, txt_Motivo, 1)
    End Sub

    Private Sub txt_Motivo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Motivo.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Skips validation when the text still equals txt_DescCampo. A blank value sets the
    ''' required-field error, and any other value clears it with an empty message. The 15-character
    ''' rule is checked only in Gravar.
    ''' </summary>
    Private Sub txt_Motivo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo.Validating
        Try
            If txt_Motivo.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Motivo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo, "O Nome do Motivo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the braced key name from Busca_Descricao_Tecla(Cd_Novo), so the click runs the same
    ''' KeyDown branch as the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form in frm_Chamou before the search key is sent.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motivo_TextChanged(sender As Object, e As System.EventArgs) Handles txt_Motivo.TextChanged

    End Sub

    ''' <summary>
    ''' When another form has set frm_Nome to "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado,
    ''' the requested record is loaded as soon as the form is shown.
    ''' </summary>
    Private Sub frm_NFe_Motivos_Cancelamento_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Dim sCase As String

            sCase = frm_Nome

            Select Case sCase
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' History is offered only for saved records. frm_Nome is set to this form's name before
    ''' frm_PesqLog_Alteracoes opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If (IsNumeric(Me.lbl_Cod.Text)) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

End Class
