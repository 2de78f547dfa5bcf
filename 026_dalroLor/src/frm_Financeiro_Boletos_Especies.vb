''' <summary>
''' Maintains boleto species (carteira) records, keyed by a code plus a bank number, in
''' TBL_FINANCEIRO_BOLETOS_ESPECIES and reads them back through the SEL_FINANCEIRO_BOLETOS_ESPECIES
''' view. Toolbar clicks send the matching shortcut key, so every action runs through the KeyDown
''' handler, which dispatches to Novo, Gravar, Localizar, Excluir and the rest. Controla_Botoes sets
''' the edit mode from the user's permission row in TbPermissoes, which Load fills first and which
''' most later calls read. Gravar inserts or updates through TbBoleto_Carteira, then Localizar
''' reloads the row, and Controla_Botoes(4) snapshots the screen into the two data vectors for
''' change logging. Picking a bank in cmb_Boleto sets the bank number, and bank 748 shows the extra
''' cmb_Especial code list.
''' </summary>
Public Class frm_Financeiro_Boletos_Especies

    ''' <summary>
    ''' Supplies the bank list that Load binds to cmb_Boleto, using its NomeBanco and IdBanco
    ''' members for display and value.
    ''' </summary>
    Dim Lista_De_Bancos As New FactoryBancos()
    ''' <summary>
    ''' Maps each description shown in cmb_Especial (the key) to the one-letter code stored in
    ''' DS_ESPECIAL (the value). Load fills it, and Verifica_Tipo_Boleto binds a list copy of it.
    ''' </summary>
    Dim Codigo_Especial As New Dictionary(Of String, String)
    ''' <summary>
    ''' Shared by Gravar, Localizar, Novo(2) and FormClosed. Its open or closed state decides
    ''' whether Gravar must first open an empty updatable set before AddNew.
    ''' </summary>
    Dim TbBoleto_Carteira As New ADODB.Recordset
    ''' <summary>
    ''' Holds the current user's permission row for this form. Controla_Botoes, Relatorio,
    ''' FormClosing and KeyDown read X_INCLUIR, X_ALTERAR and X_EXCLUIR from it, so it must be open
    ''' before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshots for change logging. A length of 1 means "no previous snapshot", which is
    ''' the state after ReDim (0).
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String


    ''' <summary>
    ''' Opens the permission row for this form name and user code into TbPermissoes, and appends " -
    ''' SOMENTE LEITURA" to the title when the row grants none of include, delete or alter. No
    ''' return value is assigned, so a caller gets 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()


            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                ' The form name and the user code are concatenated straight into the filter, so
                ' the user code must be numeric for the query to parse.
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
                ' The query text is cleared once it has been handed to Abrir_RecordSet.
                Sql = String.Empty


                'VERIFICA SE O USUÁRIO TEM PERMISSÃO PARA CONFIGURAR MENUS
                If .Fields("X_INCLUIR").Value = False And
                        .Fields("X_EXCLUIR").Value = False And
                        .Fields("X_ALTERAR").Value = False Then

                    'VERIFICA SE JÁ TEM ESSE TEXTO NO NOME DO FORMULÁRIO
                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If


            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Takes the icons by fixed position from the shared img_Menus list, so reordering that list
    ''' changes every button here. Index 96 is read as well, so the list must hold at least 97
    ''' images or the handler reports the error.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            With frm_Principal.img_Menus

                btn_Novo.Image = .Images(0)
                btn_Editar.Image = .Images(1)
                btn_Excluir.Image = .Images(2)
                btn_Pesquisar.Image = .Images(3)
                btn_Imprimir.Image = .Images(4)
                btn_Salvar.Image = .Images(5)
                btn_Cancelar.Image = .Images(6)
                btn_Ajuda.Image = .Images(7)
                btn_Informacao.Image = .Images(8)
                btn_Sair.Image = .Images(9)

                btn_Historico_Alteracoes.Image = .Images(96)

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the editing mode and button states. Comando 1 is a new record, 3 is alter and 4 is
    ''' leave editing. Other values change only the status text. When the user holds none of the
    ''' three rights, the form is forced to mode 2 of Habilita_Campo with the edit buttons off,
    ''' whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Read-only path. The Select below is skipped entirely, so no snapshot is taken
                ' for such users.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                'COMANDOS:  1 - NOVO... 2 - CANCELAR CADATRO NOVO... 3 - ALTERAR... 4 - CANCELAR ALTERAÇÕES...

                Select Case Comando
                    ' New record. Save and Delete follow X_INCLUIR, while New and Edit are always
                    ' turned off until Cancel or a save ends the mode.
                    Case 1
                        'CHAMOU NOVO CADASTRO...

                        'VERIFICA PERMISSÃO PARA INCLUSÃO DE REGISTROS
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            ' Mode 1 is passed only when the user may insert; otherwise mode 2 is
                            ' passed, the same value used by the read-only path.
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        'LIMPA O VETOR QUE CONTROLA ALTERAÇÃO DOS DADOS.
                        'USAR SOMENTE PARA TELAS DE CADASTRO QUE O ID SEJA SEMPRE 1...
                        ReDim Vetor_Dados_Atual(0)
                        ' Resetting both vectors to length 1 means the next Controla_Botoes(4)
                        ' skips logging, so a newly inserted record has no change history for its
                        ' first save.
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Re-applies the bank number and the cmb_Especial visibility for the
                        ' currently selected bank after the screen was reset.
                        Verifica_Tipo_Boleto()

                        frm_Principal.ErrorProvider.Clear()

                    ' Alter. Without X_ALTERAR nothing changes, so the form stays as the last
                    ' Controla_Botoes(4) left it. Delete is further gated by X_EXCLUIR.
                    Case 3
                        'CHAMOU ALTERAR...

                        'VERIFICA A PERMISSÃO PARA INCLUSÃO DE REGISTROS;
                        'SE NÃO PODE INCLUIR E NÃO PODE ALTERAR, APENAS DEIXA EM MODO DE LEITURA,
                        'POIS O LOCALIZAR JÁ ESTÁ BLOQueando O CAMPO PARA ALTERAÇÃO...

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

                    ' Leave editing after a load, save or cancel. New and Edit follow their own
                    ' rights, while Save, Delete and Cancel are turned off. Relatorio, Novo and
                    ' FormClosing later read a disabled Edit button as "editing in progress".
                    Case 4
                        'CHAMOU CANCELAR EDIÇÃO...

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

                        'LIMPA O VETOR QUE CONTROLA ALTERAÇÃO DOS DADOS.
                        'USAR SOMENTE PARA TELAS DE CADASTRO QUE O ID SEJA SEMPRE 1...
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Logging runs only when an earlier snapshot exists. For example, after
                        ' Novo or a search both vectors have length 1, so the first load just
                        ' stores a snapshot, and the next save or cancel compares against it and
                        ' records the differences under txt_Codigo.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_BOLETOS_ESPECIES", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' Array assignment copies the reference, so both names now point at the
                        ' same snapshot until the next Carrega_Vetor_Dados_Tela call.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' With no saved code yet, the record is saved first. If the code is still not numeric
            ' afterwards (validation failed or Save was disabled), no report is built.
            If IsNumeric(txt_Codigo.Text) = False Then
                Call Gravar(0)
                If IsNumeric(txt_Codigo.Text) = False Then Exit Sub
            Else
                ' An existing record that is being edited (Edit disabled) is offered for saving
                ' only to users with the alter right. Answering No prints whatever is already
                ' stored.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter uses the species code only, not the bank, so every bank's row with
            ' this code appears. The value comes straight from txt_Codigo, which is numeric at
            ' this point.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_BOLETOS_ESPECIES.CD_ESPECIE} = " & txt_Codigo.Text

            Call Centra_Relatorio("rel_Boletos_Carteira.lay", "RELAÇÃO DE CARTEIRA DE BOLETOS CADASTRADAS.", "Relatório de Carteira de Boletos Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' Edit mode is entered only when the Edit button is enabled, which Controla_Botoes(4)
            ' allows only with X_ALTERAR. This keeps the shortcut key and the button in step.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Carteira.Enabled = True Then txt_Carteira.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A saved record is reloaded from the database, discarding screen edits. Localizar
            ' ends in Controla_Botoes(4), which leaves edit mode.
            If IsNumeric(txt_Codigo.Text) = True Then
                Codigo_Pesquisado = CLng(txt_Codigo.Text)
                Call Localizar()
            Else
                ' An unsaved record is simply reset to a blank new one.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            ' The Delete button state is the only gate. Controla_Botoes enables it only while
            ' editing and only with the relevant right.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' A numeric code means a stored row. The answer defaults to No (DefaultButton2), so
            ' pressing Enter keeps the record.
            If IsNumeric(txt_Codigo.Text) = True Then
                If MsgBox("Confirma Exclusão da Carteira : " & txt_Carteira.Text & "?",
                          vbYesNo + vbQuestion + vbDefaultButton2,
                          My.Application.Info.Title) = vbNo Then
                    Exit Sub
                Else

                    Call Loading_Inicia(False)

                    ' Deletes by the same code-plus-bank pair that Gravar uses as the key. Single
                    ' quotes in the bank text are doubled so the literal stays closed.
                    Call Deleta_Dados("TBL_FINANCEIRO_BOLETOS_ESPECIES",
                                      "(CD_ESPECIE = " & txt_Codigo.Text & ") AND (NR_BANCO = '" & Replace(ed_NrBanco.Text, "'", "''") & "')")

                End If
            Else
                ' Without a stored code there is nothing to delete, so the action becomes "discard
                ' the new record".
                If MsgBox("Cancelar Cadastro?",
                          vbYesNo + vbQuestion + vbDefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Novo(2) closes TbBoleto_Carteira and blanks the screen after a delete or discard, so
            ' the next Gravar starts from a fresh empty recordset.
            Call Novo(2)

            If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Save is refused unless Controla_Botoes enabled it, which happens only in new or
            ' alter mode with the matching right.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moving focus off the current control makes its Validating handler run (DoEvents
            ' below processes the key), so its ErrorProvider state is current before the checks.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Each failed check marks its control on the shared ErrorProvider. The three checks
            ' run in full before any is acted on, so all faults show at once.
            If IsNumeric(Trim(txt_Codigo.Text)) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Código do Comando é Obrigatório.",
                                                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If Trim(txt_Carteira.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nome do Comando é Obrigatório.",
                                                                                   System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If IsNumeric(ed_NrBanco.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "Número do Banco no Bacen é Obrigatório.",
                                                                                   System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' Errors left by these checks or by earlier Validating handlers stop the save, and
            ' focus moves to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbBoleto_Carteira

                ' A closed recordset is opened on CD_ESPECIE = 0, which gives an updatable set
                ' with the table's columns that AddNew can append to.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_ESPECIES WHERE (CD_ESPECIE = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' Code plus bank number form the key. For example, code 3 can exist for both bank
                ' 001 and bank 748, and only a row matching both is updated; otherwise a new row
                ' is added.
                If Busca_Count("TBL_FINANCEIRO_BOLETOS_ESPECIES", "CD_ESPECIE = " & txt_Codigo.Text & " AND (NR_BANCO = '" & Replace(ed_NrBanco.Text, "'", "''") & "')") <= 0 Then
                    'INSERT NOVO BOLETO
                    .AddNew()
                    ' CD_USUARIO is set only on insert, so it keeps the creating user, while
                    ' CD_USUARIOAT below is overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                Else
                    'UPDATE
                    .Close()
                    ' For an update the recordset is reopened on exactly the matched row, so the
                    ' field assignments below change that row.
                    Dim Sql As String = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_ESPECIES WHERE CD_ESPECIE = " & txt_Codigo.Text & " AND (NR_BANCO = '" & Replace(ed_NrBanco.Text, "'", "''") & "')"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' The text is assigned to the field and converted by the provider, so a value that
                ' does not fit the column raises an error and reaches the CancelUpdate path below.
                .Fields("CD_ESPECIE").Value = txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_ESPECIE").Value = txt_Carteira.Text
                .Fields("NR_BANCO").Value = ed_NrBanco.Text
                ' A blank abbreviation is stored as database NULL instead of an empty string, and
                ' Localizar turns NULL back into "".
                If Trim(txt_Abreviatura.Text) <> "" Then
                    .Fields("DS_ABREVIATURA").Value = txt_Abreviatura.Text
                Else
                    .Fields("DS_ABREVIATURA").Value = DBNull.Value
                End If
                ' The update time comes from Busca_DataHora_Servidor(4), not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("NR_BANCO").Value = ed_NrBanco.Text

                ' DS_ESPECIAL is written only for bank 748 with a value selected, and otherwise
                ' keeps what the row already held. The blank first entry of Codigo_Especial has
                ' the value "NULL", so choosing it stores that text.
                If Not String.IsNullOrEmpty(cmb_Especial.SelectedValue) And ed_NrBanco.Text = 748 Then
                    .Fields("DS_ESPECIAL").Value = cmb_Especial.SelectedValue
                End If

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Comando 0 is the normal save. It leaves edit mode and logs changes against the
            ' previous snapshot before the reload.
            If Comando = 0 Then Call Controla_Botoes(4)
            ' The saved code is handed to Localizar through the shared Codigo_Pesquisado.
            ' Localizar filters by the bank currently on screen, which is the one just saved.
            Codigo_Pesquisado = CLng(txt_Codigo.Text)

            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A pending AddNew or edit is cancelled only when the recordset is open and positioned
            ' on a record, so the next save does not carry half-set fields.
            If TbBoleto_Carteira.State = 1 AndAlso Not TbBoleto_Carteira.BOF AndAlso Not TbBoleto_Carteira.EOF Then TbBoleto_Carteira.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the row for Codigo_Pesquisado and the bank in ed_NrBanco into the screen, then leaves
    ''' edit mode. The bank text must already match the row, or nothing is found.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' A negative code means "nothing to load". Zero is not rejected here, but the query
            ' then matches only a row with code 0.
            If Codigo_Pesquisado < 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbBoleto_Carteira

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' The row is read from the view instead of the table, because the view also
                ' supplies the user logins DS_LOGIN and DS_LOGINAT.
                Dim Sql As String = "SELECT * FROM DBO.SEL_FINANCEIRO_BOLETOS_ESPECIES WHERE (CD_ESPECIE = " & Codigo_Pesquisado & ")" & " AND (NR_BANCO = '" & Replace(ed_NrBanco.Text, "'", "''") & "')"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The shared code is consumed here, so a later Shown or search check does not
                ' reload the same record by accident.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' When no row matches, the screen keeps its current contents and buttons, and the
                ' rest of the load is skipped.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Numeric and non-NULL checks guard each field, so a NULL column leaves the old
                ' screen text in place, except the abbreviation, which is cleared explicitly.
                If IsNumeric(.Fields("CD_ESPECIE").Value) Then txt_Codigo.Text = .Fields("CD_ESPECIE").Value
                If IsNumeric(.Fields("NR_BANCO").Value) Then ed_NrBanco.Text = .Fields("NR_BANCO").Value
                If Not IsDBNull(.Fields("DS_ESPECIE").Value) Then txt_Carteira.Text = .Fields("DS_ESPECIE").Value
                If Not IsDBNull(.Fields("DS_ABREVIATURA").Value) Then
                    txt_Abreviatura.Text = .Fields("DS_ABREVIATURA").Value
                Else
                    txt_Abreviatura.Text = ""
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' A NULL DS_ESPECIAL leaves cmb_Especial on its previous selection.
                If Not IsDBNull(.Fields("DS_ESPECIAL").Value) Then
                    cmb_Especial.SelectedValue = .Fields("DS_ESPECIAL").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Recording the focused control's text makes that control's Validating handler treat
            ' the loaded value as unchanged and skip re-validation.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' Ends in mode 4, which also takes the snapshot used for change logging.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the screen to a blank new record. Comando 0 is the user's request, 2 follows a delete
    ''' or discard, and Load also uses 0.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then

                ' A user-triggered New is honoured only when the New button is enabled, that is,
                ' outside edit mode and with X_INCLUIR.
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Edit button means a record is being edited, so the user is offered a
                ' save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        ' Save still enabled after Gravar means the save stopped at validation, so
                        ' the screen is kept for correction instead of being wiped.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            ' After a delete the recordset is closed, so Gravar's next call reopens the empty set
            ' used by AddNew.
            If Comando = 2 Then
                If TbBoleto_Carteira.State = ADODB.ObjectStateEnum.adStateOpen Then TbBoleto_Carteira.Close()
            End If

            ' Type_Cast runs before Controla_Botoes(1), so the mode and Verifica_Tipo_Boleto apply
            ' to the reset screen.
            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets ed_NrBanco from the position chosen in cmb_Boleto, then shows cmb_Especial only for
    ''' bank 748.
    ''' </summary>
    Private Sub Verifica_Tipo_Boleto()

        Try

            ' Cases go by list position, not by the IdBanco value, so they depend on the order of
            ' the FactoryBancos list. Several positions share a bank number (2 and 11, 1 and 21, 9
            ' and 23, 17 and 20). Position 19, positions above 30 and -1 leave the current number
            ' unchanged. Later, CDbl raises an error if that text is empty or not numeric, and the
            ' handler reports it, leaving cmb_Especial as it was.
            Select Case cmb_Boleto.SelectedIndex

                'BRASIL
                Case 0
                    ed_NrBanco.Text = "001"

                'BRADESCO
                Case 1
                    ed_NrBanco.Text = "237"

                'CAIXA / SIGCB
                Case 2, 11
                    ed_NrBanco.Text = "104"

                'HSBC
                Case 3
                    ed_NrBanco.Text = "399"

                'ITAÚ
                Case 4
                    ed_NrBanco.Text = "341"

                'SANTANDER
                Case 5
                    ed_NrBanco.Text = "033"

                'SICREDI
                Case 6
                    ed_NrBanco.Text = "748"

                'UNIBANCO
                Case 7
                    ed_NrBanco.Text = "409"

                'BANRISUL
                Case 8
                    ed_NrBanco.Text = "041"

                'SICOOB
                Case 9
                    ed_NrBanco.Text = "756"

                'REAL
                Case 10
                    ed_NrBanco.Text = "356"

                'MERCANTIL
                Case 12
                    ed_NrBanco.Text = "389"

                'SAFRA
                Case 13
                    ed_NrBanco.Text = "422"

                'CITIBANK
                Case 14
                    ed_NrBanco.Text = "745"

                'PARANÁ BANCO
                Case 15
                    ed_NrBanco.Text = "254"

                'DAYCOVAL
                Case 16
                    ed_NrBanco.Text = "707"

                'VIACRED
                Case 17
                    ed_NrBanco.Text = "085"

                'SOFISA
                Case 18
                    ed_NrBanco.Text = "637"

                'CECRED
                Case 20
                    ed_NrBanco.Text = "085"

                'VOTORANTIM 
                Case 21
                    ed_NrBanco.Text = "237"

                'FENEST 
                Case 22
                    ed_NrBanco.Text = "004"

                'CCC UNILINS
                Case 23
                    ed_NrBanco.Text = "756"

                'BRB BANCO DE BRASILIA S/A
                Case 24
                    ed_NrBanco.Text = "070"

                'UNICRED COOPERATIVA
                Case 25
                    ed_NrBanco.Text = "091"

                'UNICRED DO BRASIL
                Case 26
                    ed_NrBanco.Text = "136"

                'C6 CONSIGNADO S/A
                Case 27
                    ed_NrBanco.Text = "084"

                'J.P MORGAN S/A
                Case 28
                    ed_NrBanco.Text = "376"

                'INTER 
                Case 29
                    ed_NrBanco.Text = "077"

                'SOCINAL
                Case 30
                    ed_NrBanco.Text = "133"
            End Select

            'VERIFICA SE O NUMERO DO BANCO É O DO SICREDI PARA HABILITAR COMBO DE ESPECIE
            If CDbl(ed_NrBanco.Text) = 748 Then
                ' Only bank 748 shows the species field, matching Gravar, which writes DS_ESPECIAL
                ' only for that bank.
                Label_Especial.Visible = True
                cmb_Especial.Visible = True
                cmb_Especial.DisplayMember = "Key"
                cmb_Especial.ValueMember = "Value"
                ' ToList makes a list copy, so the combo shows the dictionary's contents at the
                ' time of binding. Binding during Load, before Codigo_Especial is filled, gives an
                ' empty list until the next call.
                cmb_Especial.DataSource = Codigo_Especial.ToList
            Else
                Label_Especial.Visible = False
                cmb_Especial.Visible = False
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Boletos_Especies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' The recordsets are closed before their references are dropped. Libera_Form runs
            ' last, after both are released.
            If TbBoleto_Carteira.State = ADODB.ObjectStateEnum.adStateOpen Then TbBoleto_Carteira.Close()
            TbBoleto_Carteira = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Boletos_Especies_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' The save prompt is shown only to users with the alter right. Others can always
            ' close.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' A disabled Edit button means unsaved editing is in progress. Cancel is the
                    ' default answer, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed at once after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Any control still marked on the ErrorProvider keeps the form open. For example,
                ' choosing Yes with a blank name leaves the error set, and the close is cancelled.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Boletos_Especies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Every shortcut fires only without Shift. Toolbar clicks arrive here through
            ' SendKeys, so keyboard and buttons share one path.
            If e.KeyCode = Cd_Novo And
               e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Carteira.Enabled = True Then txt_Carteira.Focus()

            ElseIf e.KeyCode = Cd_Salvar And
                e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And
                e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' Only when Verifica_Localizar returns True for the code being edited is
                        ' the user asked to save before searching. The answer defaults to No, and
                        ' No clears the error marks.
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_FINANCEIRO_BOLETOS_ESPECIES", "CD_ESPECIE", 0) = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Unresolved field errors block the search so a half-edited record is not silently
                ' replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' frm_Nome tells the search form which form called it.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Especies, "frm_Financeiro_Boletos_Especies", False, False)
                ' A record picked in the search starts with no previous snapshot.
                If Codigo_Pesquisado > 0 Then ReDim Vetor_Dados_Anterior(0)
                ' The bank number is re-applied from cmb_Boleto before Localizar, because
                ' Localizar filters by ed_NrBanco.
                Call Verifica_Tipo_Boleto()
                Call Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And
                e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And
                e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And
                e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And
                e.Shift = 0 Then
                e.Handled = False
                If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
                ' Focus moves to the name box before Cancelar reloads or resets the screen.
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And
                e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_BOLETOS_ESPECIES", "SEL_FINANCEIRO_BOLETOS_ESPECIES")

            ElseIf e.KeyCode = Cd_Sair And
                e.Shift = 0 Then
                e.Handled = False
                ' Closing goes through FormClosing, so the unsaved-changes prompt still applies.
                Me.Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Boletos_Especies_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Every key press on the form passes through Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Boletos_Especies_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' Permissions are loaded first because Novo(0) below reaches Controla_Botoes, which
            ' reads TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' A client-side cursor is set before any open, so RecordCount in Localizar returns a
            ' real count.
            With TbBoleto_Carteira
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'BANCOS
            cmb_Boleto.DataSource = Lista_De_Bancos.ListaDeBancos
            cmb_Boleto.DisplayMember = "NomeBanco"
            cmb_Boleto.ValueMember = "IdBanco"

            ' Novo(0) runs before Codigo_Especial is filled, so any species list bound during this
            ' call is empty until the bank is reselected or a search runs.
            Call Novo(0)

            'ESPECIE DE BOLETO POR BANCO - CAMPO OPCIONAL
            Codigo_Especial.Add("", "NULL")
            ' Dictionary.Add throws on a repeated key, so every description here must be unique.
            ' Codes may repeat.
            Codigo_Especial.Add("Duplicata Mercantil por Indicação", "A")
            Codigo_Especial.Add("Duplicata Rural", "B")
            Codigo_Especial.Add("Nota Promissória", "C")
            Codigo_Especial.Add("Nota Promissória Rural", "D")
            Codigo_Especial.Add("Nota de Seguros", "E")
            Codigo_Especial.Add("Recibo", "G")
            Codigo_Especial.Add("Letra de Câmbio", "H")
            Codigo_Especial.Add("Nota de Débito", "I")
            Codigo_Especial.Add("Duplicata de Serviço por Indicação", "J")
            Codigo_Especial.Add("Outros", "K")
            Codigo_Especial.Add("Boleto Proposta", "O")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try
            ' Each button sends its configured shortcut key (as braces text for SendKeys) instead
            ' of calling the action, so the KeyDown rules and permission checks apply in one
            ' place.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            ' frm_Chamou records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Boletos_Especies_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' When another form opened this one with "CHAMOU_CADASTRO" and a positive code, that
            ' record is loaded once the form is visible.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus

        ' Each GotFocus/LostFocus pair hands the control and its hint text to the shared ComFocus
        ' and SemFocus helpers.
        Call ComFocus(Me, txt_Carteira, "Nome da Espécie.", 0)

    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus

        Call SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress

        ' Each typed character is passed through Letras, and whatever it returns replaces the key.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            ' Text equal to txt_DescCampo (which Localizar sets from the focused control) is
            ' treated as unchanged and is not re-validated.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            ' Blank marks the error, and any other text clears it by passing an empty message.
            ' Gravar reads these marks through Verifica_ErrorProvider.
            If Trim(txt_Carteira.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "O Nome da Carteira é Obrigatório.",
                                                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "",
                                                    System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrBanco_GotFocus(sender As Object, e As EventArgs) Handles ed_NrBanco.GotFocus

        Call ComFocus(Me, ed_NrBanco, "Número do Banco no Bacen (Ex.: 001).", 0)

    End Sub

    Private Sub txt_NrBanco_LostFocus(sender As Object, e As EventArgs) Handles ed_NrBanco.LostFocus

        Call SemFocus(Me, ed_NrBanco, 1)

    End Sub

    Private Sub txt_NrBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_NrBanco.KeyPress

        ' The key code goes through Numeros and is turned back into a character, so the box keeps
        ' only what Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrBanco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_NrBanco.Validating

        Try

            ' Same unchanged-text shortcut as the name box. Only emptiness is checked here; Gravar
            ' separately requires the value to be numeric.
            If ed_NrBanco.Text = txt_DescCampo Then Exit Sub

            If Trim(ed_NrBanco.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "O Número do Banco é Obrigatório.",
                                                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "",
                                                    System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus

        Call ComFocus(Me, txt_Codigo, "Código da Espécie.", 0)

    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus

        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' An unchanged code is not looked up again, which stops a reload loop after Localizar
            ' fills the box.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then

                Dim Tabela As New ADODB.Recordset
                Dim Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                With Tabela

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    ' The existence check uses the code alone, while Localizar also filters by
                    ' bank. For example, code 5 stored only for bank 748, while ed_NrBanco shows
                    ' 001, passes here but loads nothing.
                    Sql = "SELECT CD_ESPECIE FROM DBO.TBL_FINANCEIRO_BOLETOS_ESPECIES WHERE (CD_ESPECIE = " & txt_Codigo.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_ESPECIE").Value
                        ' Clearing the previous snapshot means a record reached by typing its code
                        ' is not compared against the screen it replaces.
                        ReDim Vetor_Dados_Anterior(0)
                        Call Localizar()
                    End If

                    .Close()

                End With

                ' The local recordset is closed above and released here on the found and not-found
                ' paths alike.
                Tabela = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                           "Natureza do Evento: " &
                           System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub cmb_Boleto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Boleto.SelectedIndexChanged

        ' Any change of bank position recomputes the bank number and the species field.
        Call Verifica_Tipo_Boleto()

    End Sub

    Private Sub txt_Abreviatura_GotFocus(sender As Object, e As EventArgs) Handles txt_Abreviatura.GotFocus

        Call ComFocus(Me, txt_Abreviatura, "Abrevitura da Carteira.", 1)

    End Sub

    Private Sub txt_Abreviatura_LostFocus(sender As Object, e As EventArgs) Handles txt_Abreviatura.LostFocus

        Call SemFocus(Me, txt_Abreviatura, 1)

    End Sub

    Private Sub txt_Abreviatura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Abreviatura.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History is opened only for a stored record, that is, one with a numeric code. frm_Nome
        ' tells the log form which form asked.
        If IsNumeric(txt_Codigo.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

End Class
