''' <summary>
''' Maintains the competitor register in TBL_CONCORRENTES. One screen creates, loads, edits, deletes
''' and prints a record, and every toolbar button replays its shortcut key, so each action runs
''' through the form's KeyDown handler. Localizar reads a record from the SEL_CONCORRENTES view into
''' the controls and leaves TbConcorrentes open on that row, which Gravar then edits in place; for a
''' new record Gravar opens an empty query and adds a row instead. A non-numeric lbl_Cod is what
''' marks an unsaved new record throughout. Controla_Botoes sets field and button states from the
''' permission row loaded at Load, and after each finished load it logs changes by comparing screen
''' snapshots. Codigo_Pesquisado and frm_Nome are shared with other forms to pass which record to
''' load and which form opened a search.
''' </summary>
Public Class frm_Concorrente
    ''' <summary>
    ''' Localizar opens this on the loaded record's row, and it stays open so Gravar can update that
    ''' same row; Novo(2) closes it so the next save starts from an empty query.
    ''' </summary>
    Dim TbConcorrentes As New ADODB.Recordset
    ''' <summary>
    ''' Holds the user's permission row for this form, with the X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' flags; every button and prompt decision reads it, so it must be filled at Load before
    ''' anything else runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Snapshot of the screen taken on the latest finished load; Controla_Botoes(4) compares it
    ''' against the previous snapshot to write the change log.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Screen snapshot from the previous load; a length of 1 means no record has been loaded since
    ''' the last reset, so no change is logged.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form and the current user from
    ''' SEL_PESQUISA_PERMISSOES_USUARIOS and marks the window title as read-only when the user may
    ''' neither include, delete nor alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'DESENV-12849
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' The recordset must be bound to the shared connection and use a client-side
                ' cursor before Abrir_RecordSet opens it.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3 'adUseClient 
            End With

            Dim sSql As String
            sSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sSql)
            sSql = String.Empty

            ' Reads the first row returned; all three flags false is the same read-only test that
            ' Controla_Botoes uses.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text &= " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Shares the main form's image list, so the toolbar buttons take their icons by index
            ' from that one list.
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
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button states for a screen mode: 1 for a new record, 3 for editing, 4 after a
    ''' load or search. A user with none of the three permissions always gets locked fields and
    ''' disabled edit buttons, whatever mode is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' This read-only branch ignores Comando, so for such a user no mode ever enables
            ' saving.
            If (TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'NOVO REGISTRO

                        ' Without include permission the new-record screen stays locked and Save
                        ' stays disabled, but the code field and snapshots are still reset below.
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element stops the next load from logging
                        ' differences against a record that is no longer on screen.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Shows the next code from CD_CONCORRENTE as a hint; the real key comes
                        ' from Busca_Identity after the insert, and lbl_Cod stays non-numeric
                        ' until then.
                        txt_Codigo.Text = Busca_MaxItem("CD_CONCORRENTE", "TBL_CONCORRENTES", "")
                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission nothing changes here, so the screen stays in view
                    ' mode.
                    Case 3 'Alterar
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Reached after every load, including the reload that follows a save, so it
                    ' returns the screen to view mode with Save and Cancel disabled.
                    Case 4 'FINAL (LOCALIZAR TODOS)
                        Call Habilita_Campo(2, Me)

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

                        'Grava Log Alteração
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me) 'Carrega as informações atuais da tela e atribui às variáveis de controle
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_CONCORRENTES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        'Fim Log Alteração
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current record. A record being typed is saved first, because the report filter
    ''' needs a real key.
    ''' </summary>
    Private Sub Relatorio()
        Try
            'DESENV-14255
            'DESENV-13629
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Save attempt for a new record; if validation fails, lbl_Cod stays non-numeric
                ' and the report is abandoned on the next line.
                Call Gravar(0) 'QUANDO É UM REGISTRO NOVO E ESTÁ DIGITANDO E COM OS BOTÕES MÃOS LIVRES PARA RELATÓRIO. DESENV-13629
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' For an existing record in edit mode, the user may choose to save first; a No
                ' prints the values last saved, not what is on screen.
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'CODIGO DE FORMULA PARA RELATÓRIO
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered to the single competitor whose key is in lbl_Cod.
            Ds_Formula_Relatorio = "{TBL_CONCORRENTES.CD_CONCORRENTE} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Concorrentes.lay", "RELAÇÃO DE CONCORRENTES CADASTRADOS.", "Relatório de Concorrentes Cadastrados", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only when Edit is enabled, which Controla_Botoes(4) allows only for users
    ''' with alter permission.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Nome.Enabled = True Then txt_Nome.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved edits: an existing record is reloaded from the database, while a new one is
    ''' cleared and restarted as a fresh new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar reads the key from Codigo_Pesquisado, so it must be set before the
                ' call.
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An existing record is deleted after confirmation, defaulting to No; an unsaved new one is
    ''' only abandoned. Both paths end in a fresh new-record screen.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Excluir o Concorrente : " & txt_Nome.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_CONCORRENTES", "(CD_CONCORRENTE = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Novo(2) closes TbConcorrentes, so the next Gravar reopens the empty query instead of
            ' reusing a row that may now be deleted.
            Call Novo(2)

            If txt_Nome.Enabled = True Then txt_Nome.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and writes the screen. It inserts when lbl_Cod is non-numeric and otherwise
    ''' updates the row Localizar left open, then reloads the record so the screen and log reflect
    ''' what was stored. On a validation failure it exits with Save still enabled, and Novo and
    ''' Relatorio rely on that to detect the failure.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ''******************************************
            'DESENV-12849
            ''DESENV-12542 - AQUI PODE TER PROBLEMAS NO SALVAMENTO, FICAVA SALVANDO REGISTROS INCOMPLETOS, CASO PRECISE TIRAR ESTA CHAMADA - DESENV-12542
            SendKeys.Send("{TAB}")
            ''******************************************

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A blank name is checked here as well, because txt_Nome's Validating runs only if the
            ' field was visited.
            If Trim(txt_Nome.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "Nome do Concorrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error still set on the form's controls, such as an unknown city code, blocks the
            ' save and moves focus to the first faulty field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConcorrentes
                ' A closed recordset means a new record (or one after Novo(2)); this query returns
                ' no rows, so it only provides the table's columns for AddNew.
                If .State = 0 Then
                    Dim ssql As String
                    ssql = "SELECT * FROM DBO.TBL_CONCORRENTES WHERE (CD_CONCORRENTE = 0)"

                    .Open(ssql, , 2, 2)
                    ssql = String.Empty
                End If

                ' CD_USUARIO, the creating user, is written only on insert; CD_USUARIOAT and
                ' DT_ATUALIZACAO are written on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_ID").Value = 0

                ' Blank name or site values are not written, so an emptied site leaves the stored
                ' value as it was.
                If Trim(txt_Nome.Text) <> "" Then .Fields("DS_CONCORRENTE").Value = txt_Nome.Text
                If Trim(txt_Site.Text) <> "" Then .Fields("DS_SITE").Value = txt_Site.Text

                ' The city is written only when the field holds a number; txt_Cidade's Validating
                ' clears any non-numeric text.
                If IsNumeric(txt_Cidade.Text) Then .Fields("CD_CIDADE").Value = txt_Cidade.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For an insert, the new identity value becomes the record's key, so the reload below
            ' finds the row just added.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("TBL_CONCORRENTES")

            Codigo_Pesquisado = lbl_Cod.Text

            ' The reload runs Controla_Botoes(4), which disables Save and writes the change log.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Drops the pending AddNew or edit when Update fails, so the open recordset is not
            ' left holding unsaved changes; it is skipped when the recordset is closed or not on a
            ' row.
            If TbConcorrentes.State = 1 AndAlso Not TbConcorrentes.BOF AndAlso Not TbConcorrentes.EOF Then TbConcorrentes.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado into the controls and leaves
    ''' TbConcorrentes open on it for Gravar. When no code is pending it does nothing, and it clears
    ''' the code once the query is built so a repeat call without a new code is a no-op.
    ''' </summary>
    Private Sub Localizar()
        Try
            'A VAR Codigo_Pesquisado já indica se o campo codigo deve ser pesquisado ou se é para pesquisar pelo codigo_id
            If Codigo_Pesquisado = Nothing Then Exit Sub

            ' Controls are cleared first, so fields that are null in the database show empty
            ' rather than values from the previous record.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConcorrentes
                ' Closing before reopening lets the same recordset move from one record, or from
                ' the empty insert query, to the requested row.
                If .State = 1 Then .Close()

                Dim ssql As String

                ssql = "SELECT * FROM DBO.SEL_CONCORRENTES WHERE (CD_CONCORRENTE = " & Codigo_Pesquisado & ")"
                .Open(ssql, , 2, 2)

                Codigo_Pesquisado = Nothing
                ssql = String.Empty

                ' When no row is found, the screen has already been cleared and is put into view
                ' mode without a key.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Exit Sub
                Else
                    ' lbl_Cod is the key Gravar and the log use; txt_Codigo mirrors it for display
                    ' and search.
                    If IsNumeric(.Fields("CD_CONCORRENTE").Value) Then lbl_Cod.Text = .Fields("CD_CONCORRENTE").Value
                    If IsNumeric(.Fields("CD_CONCORRENTE").Value) Then txt_Codigo.Text = .Fields("CD_CONCORRENTE").Value
                    If Not IsDBNull(.Fields("DS_CONCORRENTE").Value) Then txt_Nome.Text = .Fields("DS_CONCORRENTE").Value
                    If Not IsDBNull(.Fields("DS_SITE").Value) Then txt_Site.Text = .Fields("DS_SITE").Value
                    If IsNumeric(.Fields("CD_CIDADE").Value) Then txt_Cidade.Text = .Fields("CD_CIDADE").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' The city name, and the login names of the creating and last updating users,
                    ' come from the view's joins and are shown read-only.
                    If Not IsDBNull(.Fields("DS_CIDADE").Value) Then lbl_Cidade.Text = .Fields("DS_CIDADE").Value

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
            End With

            If Me.ActiveControl IsNot Nothing Then
                ' Remembering the focused control's text lets the Validating handlers skip a new
                ' lookup when the user leaves that field unchanged.
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new record. Comando 0 is a user request and is ignored when New is disabled; for a
    ''' record being edited it offers to save first. Comando 2 comes after a delete and also closes
    ''' the current recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' Edit disabled means the screen is in new or edit mode, so unsaved input may be
                ' lost.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Save still enabled means Gravar stopped on validation, so the screen is
                        ' kept for the user to correct.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbConcorrentes.State = 1 Then TbConcorrentes.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both recordsets and the form once it has closed; FormClosing has already dealt with
    ''' unsaved changes.
    ''' </summary>
    Private Sub frm_Concorrente_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConcorrentes.State = 1 Then TbConcorrentes.Close()
            TbConcorrentes = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for all actions: each shortcut is a configurable key code and is honoured
    ''' only without Shift. The toolbar buttons reach these branches through SendKeys.
    ''' </summary>
    Private Sub frm_Concorrente_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Nome.Enabled = True Then txt_Nome.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before a search replaces the screen, a record being edited that already exists
                ' in the table can be saved, defaulting to No; a No clears its error marks so the
                ' search is not blocked.
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONCORRENTES", "CD_CONCORRENTE", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Errors left on the form, for example from a failed save, cancel the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome tells the search form which form called it; Localizar then loads the
                ' record whose code it left in Codigo_Pesquisado, and does nothing if none was
                ' set.
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Concorrente", False, False)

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

                ' Focus is moved before Cancelar, so any Validating on the field being left runs
                ' before the screen is reloaded or cleared.
                If txt_Nome.Enabled = True Then txt_Nome.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONCORRENTES", "SEL_CONCORRENTES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lets Enter move between fields through Enter_Tab.
    ''' </summary>
    Private Sub frm_Concorrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar click replays the configured shortcut, so mouse and keyboard share the same
    ''' KeyDown path and its enabled-button checks.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search shortcut is replayed.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another function opened this form with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' code pending, that record is loaded as soon as the form is shown.
    ''' </summary>
    Private Sub frm_Concorrente_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO" 'Chamou de funções (Lançamento rápido de produto, por exemplo).
                    If Codigo_Pesquisado > 0 Then Call Localizar()

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes, and TbConcorrentes must be bound to the connection before any Open.
    ''' </summary>
    Private Sub frm_Concorrente_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbConcorrentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Users with alter permission who are in new or edit mode get Yes/No/Cancel, defaulting to
    ''' Cancel. Yes saves, No discards, and Cancel keeps the form open. Users without that
    ''' permission close without any prompt.
    ''' </summary>
    Private Sub frm_Concorrente_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr _
                                       & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the parent MDI form is closing, the form is disposed right away
                            ' after the user discards changes.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' If the save just attempted left validation errors, closing is cancelled so the
                ' user can correct them.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Change history exists only for a saved record, so a new record does not open the log search.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    '**********************************
    '        CONTROLE DE CAMPOS
    '**********************************
#Region "txt_Codigo"

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Typing an existing key jumps to that record. An unknown key is rejected with a message and a
    ''' fresh new record, so the field is only for searching and never sets a key.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Matches the text saved by Localizar, so leaving the field unchanged does not reload
            ' the record.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            ' Skipped when Verifica_Formulario_Ativo reports this form is not the active one.
            If Not Verifica_Formulario_Ativo(Me) Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim tbPesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With tbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                Dim sSql As String
                sSql = "SELECT CD_CONCORRENTE FROM DBO.TBL_CONCORRENTES WHERE (CD_CONCORRENTE = " & txt_Codigo.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa, sSql)
                sSql = String.Empty

                With tbPesquisa
                    ' Existence is checked with a light query first, so Localizar runs only for a
                    ' key that is known to exist.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_CONCORRENTE").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Nome.Enabled = True Then txt_Nome.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With

                tbPesquisa = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "txt_Nome"

    Private Sub txt_Nome_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome.GotFocus
        Call ComFocus(Me, txt_Nome, "Nome do Concorrente.", 0)
    End Sub

    Private Sub txt_Nome_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome.LostFocus
        Call SemFocus(Me, txt_Nome, 1)
    End Sub

    Private Sub txt_Nome_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nome.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Nome_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Nome.Validating
        Try
            ' Sets or clears the required-name error mark that Gravar's Verifica_ErrorProvider
            ' check reads.
            If txt_Nome.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "Nome do Concorrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "txt_Site"

    Private Sub txt_Site_GotFocus(sender As Object, e As EventArgs) Handles txt_Site.GotFocus
        Call ComFocus(Me, txt_Site, "Nome do Site.", 0)
    End Sub

    Private Sub txt_Site_LostFocus(sender As Object, e As EventArgs) Handles txt_Site.LostFocus
        Call SemFocus(Me, txt_Site, 1)
    End Sub

    Private Sub txt_Site_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Site.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

#End Region
#Region "txt_Cidade"

    Private Sub txt_Cidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade.GotFocus
        Call ComFocus(Me, txt_Cidade, "Código da Cidade do Concorrente.", 1)
    End Sub

    ''' <summary>
    ''' Ctrl combinations are ignored. Enter in the last field offers to save, defaulting to No, and
    ''' the search key opens the city search.
    ''' </summary>
    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Concorrente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            ElseIf e.KeyCode = Cd_Campo_Pesq Then
                btn_Cidade_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade.LostFocus
        Call SemFocus(Me, txt_Cidade, 1)
    End Sub

    Private Sub txt_Cidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        Try

            ' An unchanged, non-empty city code is not looked up again.
            If txt_Cidade.Text = txt_DescCampo AndAlso txt_Cidade.Text <> "" Then Exit Sub

            ' A numeric entry is looked up directly; an unknown code marks the field and cancels
            ' validation, which keeps focus on it and blocks Gravar.
            If IsNumeric(txt_Cidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                Application.DoEvents()

                Dim TbPesquisa As New ADODB.Recordset
                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                Dim sSql As String

                sSql = "SELECT DS_CIDADE, DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, sSql)
                sSql = String.Empty

                With TbPesquisa
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Example: a city row with DS_CIDADE and DS_UF is shown as the city name,
                        ' a slash and the UF.
                        lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbPesquisa = Nothing

            ElseIf txt_Cidade.Text <> "" Then
                frm_Nome = Me.Name

                frm_PesqCidade.valorPesquisar = txt_Cidade.Text

                Call Centra_Pesquisa(frm_PesqCidade, "frm_Concorrente", False, False)
            End If

            ' If the field is still not numeric after the lookup, the code, the city label and any
            ' error on the field are cleared, so no stale city remains.
            If Not IsNumeric(txt_Cidade.Text) Then
                txt_Cidade.Text = ""
                lbl_Cidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the city search with this form recorded as caller; the result is applied to the city
    ''' field by code outside this form.
    ''' </summary>
    Private Sub btn_Cidade_Click(sender As Object, e As EventArgs) Handles btn_Cidade.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Concorrente", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
