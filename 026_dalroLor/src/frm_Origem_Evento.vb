''' <summary>
''' Maintains the records of TBL_ORIGEM_EVENTOS, each a description with an optional observation,
''' and reads them back through the SEL_ORIGEM_EVENTOS view, which adds the creating and updating
''' logins. Toolbar buttons never act directly: each one sends its configured shortcut key with
''' SendKeys, and the form's KeyDown handler dispatches that key to Novo, Gravar, Alterar, Excluir,
''' Cancelar, the search dialog or Close. Controla_Botoes sets the enabled state of buttons and
''' fields from the permission row in TbPermissoes, which Load fills before anything reads it.
''' Localizar loads the code left in the shared Codigo_Pesquisado, resets it to zero and ends in
''' Controla_Botoes(4). A numeric lbl_Cod marks a saved record and a disabled btn_Editar marks the
''' insert/edit state, and every handler tests those two controls to decide what to do.
''' </summary>
Public Class frm_Origem_Evento

    ''' <summary>
    ''' Holds the record on screen. Localizar or Gravar opens it as an updatable recordset and
    ''' leaves it open, so the next Gravar writes into that same row. Novo(2) closes it.
    ''' </summary>
    Dim TbOrigem As New ADODB.Recordset
    ''' <summary>
    ''' The current user's permission row for this form, filled in Load by Get_Permissao_Usuario.
    ''' Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags gate the buttons, the save prompt on closing
    ''' and Enter-to-save in the observation box.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Snapshots of the screen values taken on each load. A length of 1 means no snapshot exists
    ''' yet, and Controla_Botoes(4) logs changes only when Anterior is longer than that.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens this form's permission row for Codigo_Usuario into TbPermissoes and adds a read-only
    ''' suffix to the title when all three flags are false. No value is assigned, so the Byte result
    ''' is 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is ADO's client-side cursor.
                .CursorLocation = 3
            End With

            Dim Sql As String
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql) : Sql = String.Empty

            ' Reads the first row returned, so the view is expected to give one row per form name
            ' and user.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try

            ' Icons come by fixed index from the main form's shared image list. Indexes 0 to 9
            ' follow the toolbar order, and 96 is the change-log icon.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96) 'Log


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 sets up a new record, 3 enters edit and 4 is the browse state after a load. Any
    ''' other value only touches the status text. A user with none of the three flags gets every
    ''' editing button off and jumps straight to Sair_da_Rotina, so Comando is ignored and no
    ''' snapshot is taken.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                ' Habilita_Campo gets 2 on the read-only paths and 1 on the paths that also enable
                ' Salvar.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo Sair_da_Rotina
            End If

            Select Case Comando
                Case 1  'Botão Novo
                    If TbPermissoes!X_INCLUIR = True Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Both snapshots go back to length 1. The first load after a new record
                    ' therefore logs nothing instead of comparing against the record shown before.
                    Vetor_Dados_Atual = New String(0) {}
                    Vetor_Dados_Anterior = New String(0) {}

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ' Shows a proposed next code from Busca_MaxItem. lbl_Cod is not touched here,
                    ' so Gravar still treats the record as new and inserts it.
                    txt_Codigo.Text = Busca_MaxItem("CD_ORIGEM_EVENTOS", "TBL_ORIGEM_EVENTOS", "")
                    frm_Principal.ErrorProvider.Clear()

                Case 3  'Botão Editar
                    ' Without X_ALTERAR this case changes nothing, leaving the browse-state
                    ' buttons as they were.
                    If TbPermissoes!X_ALTERAR = True Then

                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False

                        If TbPermissoes!X_EXCLUIR = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If

                        btn_Cancelar.Enabled = True

                    End If
                ' Reached after every Localizar, including the reload at the end of a successful
                ' Gravar. Turning Salvar off here is what Novo checks to learn that a save
                ' succeeded.
                Case 4
                    Habilita_Campo(2, Me)
                    If TbPermissoes!X_INCLUIR = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If

                    btn_Salvar.Enabled = False

                    If TbPermissoes!X_ALTERAR = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If

                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    ' Takes the values just loaded onto the screen.
                    Vetor_Dados_Atual = CType(Carrega_Vetor_Dados_Tela(Me), String())

                    ' Example: load a record (Anterior has length 1, so nothing is logged and
                    ' Anterior becomes the loaded values), edit and save. The reload then passes
                    ' the saved values as Atual and the pre-edit values as Anterior to
                    ' Grava_Vetor_Dados_Tela.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_ORIGEM_EVENTOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select


' Target of the read-only shortcut above. The status is reset on every path.
Sair_da_Rotina:
            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The guard on btn_Editar keeps the keyboard shortcut from working when the button is
    ''' disabled, whether for lack of permission or because the form is already editing.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Origem.Enabled = True Then txt_Origem.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record the row is reloaded from the database, which throws away the edits on
    ''' screen. For an unsaved one the screen is cleared and the new-record state restored.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_Cod.Text) = True Then
                ' Codigo_Pesquisado is the shared handoff that Localizar reads and then resets to
                ' zero.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record this deletes the row after confirmation. For an unsaved one it only
    ''' discards the input. Both paths end in Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                ' DefaultButton2 makes No the default answer, so pressing Enter on the prompt does
                ' not delete.
                If MsgBox("Confirma Excluir a Origem : " & txt_Origem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                ' The filter is built from lbl_Cod, which the IsNumeric test above has already
                ' checked.
                Deleta_Dados("TBL_ORIGEM_EVENTOS", "(CD_ORIGEM_EVENTOS = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Comando 2 skips the save prompt that Novo(0) would show. It also closes TbOrigem, so
            ' the next Gravar does not reuse the recordset that held the deleted row.
            Novo(2)
            If txt_Origem.Enabled = True Then txt_Origem.Focus()
            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the required field and any error icons, writes through TbOrigem, then reloads through
    ''' Localizar. The reload refreshes the logins and dates from the view and moves the buttons to
    ''' the browse state.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab so focus moves on from the field being typed in, raising that control's
            ' focus-leaving events.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()


            'CAMPOS OBRIGATÓRIOS
            If Trim(txt_Origem.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Descrição da Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'REVALIDA EXISTENCIA DE ERROS
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Verifica_ErrorProvider looks at every control on the form, so an icon set by any
                ' Validating handler blocks the save, not only the check above.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            'FIM DOS TESTES CRÍTICOS

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)


            With TbOrigem
                ' When nothing is open (a new record after Novo(2)), filtering on code 0 opens an
                ' updatable recordset with the table's columns ready for AddNew. The Open
                ' arguments 2, 2 are ADO's dynamic cursor and pessimistic lock.
                If .State = 0 Then
                    Dim Sql As String = "SELECT CD_ORIGEM_EVENTOS, CD_USUARIO, CD_USUARIOAT, DS_ORIGEM_EVENTOS, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO FROM DBO.TBL_ORIGEM_EVENTOS WHERE (CD_ORIGEM_EVENTOS = 0)"
                    .Open(Sql, , 2, 2) : Sql = String.Empty
                End If

                ' A saved record updates the row Localizar left open. Only a non-numeric lbl_Cod
                ' adds a row.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The creating user and creation date are set on insert only. The updating
                    ' user and date below are rewritten on every save.
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_ORIGEM_EVENTOS").Value = txt_Origem.Text

                ' An observation that is empty or only spaces is stored as NULL, so Localizar's
                ' IsDBNull test leaves the box blank on reload.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text()
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'REALOCA OS CAMPOS APÓS O COMMIT DO RECORDSET 
            If IsNumeric(lbl_Cod.Text) = False Then
                ' The code of a new row exists only after Update, so it is read back afterwards
                ' and stored in lbl_Cod, which marks the record as saved.
                lbl_Cod.Text = Busca_Identity("TBL_ORIGEM_EVENTOS")
            End If

            ' Reloading through Localizar is what disables Salvar on success. A failure before
            ' this point leaves Salvar enabled.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub

        Catch ex As Exception
            ' Pending AddNew or field changes are cancelled only while the recordset is open and
            ' on a row, so a failed save does not carry them into the next Gravar.
            If TbOrigem.State = 1 AndAlso Not TbOrigem.BOF AndAlso Not TbOrigem.EOF Then TbOrigem.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Localizar()
        Try
            ' Zero means no code was requested, which is the case after a search closes without a
            ' choice.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' NULL fields are not written below, so they keep whatever Type_Cast left in the
            ' controls.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbOrigem
                ' The recordset is closed first because ADO cannot open one that is already open.
                If .State = 1 Then .Close()
                Dim Sql As String = "SELECT CD_ORIGEM_EVENTOS, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, DS_ORIGEM_EVENTOS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS FROM DBO.SEL_ORIGEM_EVENTOS WHERE (CD_ORIGEM_EVENTOS = " & Codigo_Pesquisado & ")"
                ' Codigo_Pesquisado goes back to zero right after the query, so a later call does
                ' not reload the same record.
                .Open(Sql, , 2, 2) : Codigo_Pesquisado = 0 : Sql = String.Empty
                If IsNumeric(.Fields("CD_ORIGEM_EVENTOS").Value) Then lbl_Cod.Text = .Fields("CD_ORIGEM_EVENTOS").Value
                If IsNumeric(.Fields("CD_ORIGEM_EVENTOS").Value) Then txt_Codigo.Text = .Fields("CD_ORIGEM_EVENTOS").Value
                If IsDBNull(.Fields("DS_ORIGEM_EVENTOS").Value) = False Then txt_Origem.Text = .Fields("DS_ORIGEM_EVENTOS").Value
                If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Validating handlers exit early when a field's text still equals txt_DescCampo.
            ' Recording the focused control's new text stops it from acting on the value just
            ' loaded.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: in insert/edit mode it first offers to save. Comando 2 comes
    ''' after delete or discard and closes TbOrigem. Every value then clears the screen and calls
    ''' Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled btn_Editar means the screen may hold unsaved input.
                If btn_Editar.Enabled = False Then
                    ' The style 4 + 32 is Yes/No with a question icon, and a result of 6 means
                    ' Yes.
                    If MsgBox("Salvar Registro?", 4 + 32, My.Application.Info.Title) = 6 Then
                        Gravar(0)
                        ' A save that failed leaves Salvar enabled; the input is kept on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Gravar then reopens an empty recordset and adds a row instead of using the one
                ' just closed.
                If TbOrigem.State = 1 Then TbOrigem.Close()
            End If


            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with X_ALTERAR are asked about unsaved input or checked for error icons. Everyone
    ''' else closes without either step.
    ''' </summary>
    Private Sub frm_Origem_Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    ' The style 3 + 32 + 512 is Yes/No/Cancel with a question icon and the third
                    ' button as default. Result 2 is Cancel, 6 is Yes and 7 is No.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", 3 + 32 + 512, My.Application.Info.Title)
                        Case 2
                            e.Cancel = True
                            Exit Sub
                        Case 6
                            Gravar(0)
                        Case 7
                            ' Answering No clears the error icons so the check below does not
                            ' block the close.
                            frm_Principal.ErrorProvider.Clear()
                            ' When the parent MDI form is closing, the form is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Any icon still set cancels the close. For example, a Yes whose save fails
                ' validation leaves the form open with its input intact.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the configurable Cd_* keys, which the toolbar buttons also send.
    ''' Shift combinations are excluded, and each branch sets e.Handled to False and then returns.
    ''' </summary>
    Private Sub frm_Origem_Evento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False : Novo(0)
                If txt_Origem.Enabled = True Then txt_Origem.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False : Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False


                ' In edit mode, and when Verifica_Localizar agrees, the user is offered a save
                ' before searching. Declining clears the error icons so the check below lets the
                ' search open.
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ORIGEM_EVENTOS", "CD_ORIGEM_EVENTOS", 0) = True Then
                            ' The style 4 + 32 + 256 is Yes/No with a question icon and No as the
                            ' default.
                            If MsgBox("Salvar Registro?", 4 + 32 + 256, My.Application.Info.Title) = 6 Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome tells the shared search form which lookup to run. Localizar then loads
                ' whatever code it left in Codigo_Pesquisado, and does nothing if that is still
                ' zero.
                frm_Nome = Me.Name & "_Origem"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Origem_Evento", False, False)
                Localizar()
                Exit Sub
            End If


            ' The print key is accepted here without further action.
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False : Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False : Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves before Cancelar, so the reload or clearing happens with the
                ' description box active.
                If txt_Origem.Enabled = True Then txt_Origem.Focus()
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Both the table and its view are passed, so the information screen covers what
                ' this form writes and what it reads.
                Informacao_Tabelas(Me, "TBL_ORIGEM_EVENTOS", "SEL_ORIGEM_EVENTOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                ' Closing goes through FormClosing, so the save prompt and error-icon check still
                ' apply.
                e.Handled = False : Me.Close()
                Exit Sub
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Origem_Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key typed on the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because every later step that sets buttons reads TbPermissoes.
    ''' TbOrigem gets its connection before Novo(0), since a save from there would open it.
    ''' </summary>
    Private Sub frm_Origem_Evento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()


            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbOrigem
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Novo(0)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history is offered only for a saved record. frm_Nome tells the log form which
        ' form's history to show.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Typing a code and leaving the box loads that record. The code box is used only for lookup
    ''' and is never saved.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' The handler stops when the text is unchanged since it was recorded in txt_DescCampo,
            ' or when Verifica_Formulario_Ativo reports the form inactive.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Verifica_Formulario_Ativo(Me) = False Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then

                Dim TbPesquisa As New ADODB.Recordset
                Dim Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                ' This query only checks that the code exists. Localizar reads the full record
                ' through the view.
                Sql = "SELECT CD_ORIGEM_EVENTOS FROM DBO.TBL_ORIGEM_EVENTOS WHERE (CD_ORIGEM_EVENTOS = " & txt_Codigo.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql) : Sql = String.Empty

                With TbPesquisa
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_ORIGEM_EVENTOS").Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Origem.Enabled = True Then txt_Origem.Focus()
                        txt_Codigo.Text = ""
                        ' The fallback goes through Novo(0), which may first ask to save input
                        ' that is being edited.
                        Novo(0)
                    End If

                    ' The lookup recordset is closed and released on both branches.
                    .Close() : TbPesquisa = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem.GotFocus
        Try
            ComFocus(Me, txt_Origem, "Descrição da Origem.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem.KeyPress
        ' Each typed character is passed through Letras before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem.LostFocus
        Try
            SemFocus(Me, txt_Origem, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Origem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Origem.Validating
        Try

            ' A description that has not changed since focus was recorded keeps its current error
            ' state.
            If txt_Origem.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Origem.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Descrição da Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message is sent when the description is filled in, which is the path
                ' used for the valid case.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try

            ' Any key combined with Ctrl passes through untouched, so Ctrl+Enter reaches the
            ' observation box.
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Enter Then

                ' A plain Enter is suppressed and used as a save shortcut. A new record saves
                ' without asking. A saved record asks first, with No as the default, and only for
                ' users with X_ALTERAR while editing.
                e.SuppressKeyPress = True

                If IsNumeric(lbl_Cod.Text) = False Then
                    Gravar(0)
                Else
                    If TbPermissoes!X_ALTERAR = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If

            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Each toolbar button sends the text of its configured key, found by
            ' Busca_Descricao_Tecla, so the action runs through the same path as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
