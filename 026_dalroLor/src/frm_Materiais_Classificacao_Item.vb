''' <summary>
''' Maintains rows of TBL_MATERIAIS_CLASSIFICACAO_ITEM, each a numeric classification plus a
''' description, for the current user under the permission flags loaded at Load. The recordset
''' TbModelo is shared: Localizar opens it on the SEL_MATERIAIS_CLASSIFICACAO_ITEM view for the code
''' in Codigo_Pesquisado, and Gravar then writes the form fields through it, opening an empty result
''' set first when none is open. lbl_Cod holds the key of the loaded record, and a non-numeric
''' lbl_Cod marks an unsaved new record. Controla_Botoes switches between new (1), edit (3) and
''' loaded (4) modes, and a disabled btn_Editar is read elsewhere as "record being edited". Toolbar
''' clicks send their shortcut keys, so keyboard and buttons share the KeyDown dispatcher.
''' </summary>
Public Class frm_Materiais_Classificacao_Item
    ''' <summary>
    ''' TbModelo stays open between Localizar and Gravar so a save updates the loaded row in place;
    ''' TbPermissoes is filled at Load and its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags are read by
    ''' most handlers, so it must be open on a row before any of them run.
    ''' </summary>
    Dim TbModelo, TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshots for auditing: Atual is the latest capture and Anterior the one before it;
    ''' ReDim(0) leaves a one-element array, which Controla_Botoes treats as "no baseline yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    '###########################################################################################
    Private Function Get_Permissao_User_OLD() As Byte
        ' Looks up this form's permission row for Codigo_Usuario through Abrir_RecordSet and marks
        ' the caption read-only when every flag is off; the form name and user code are built
        ' straight into the SQL text.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is ADO's client-side cursor, which keeps RecordCount and field access
                ' available after the query.
                .CursorLocation = 3

                Dim Comando As String
                Comando = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, Comando)
                Comando = String.Empty

                ' Read-only needs all three flags false; one allowed action is enough to keep the
                ' normal caption.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If

            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    '###########################################################################################
    Private Sub Carrega_Imagens()
        ' Buttons take fixed positions in the main form's shared image list, so the order of
        ' img_Menus must match these indexes, including 96 for the change-history button.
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
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ' Comando picks the mode: 1 prepares a new record, 3 unlocks the loaded record for
        ' editing, 4 shows a loaded record read-only and audits it; any other value only updates
        ' the status text.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no insert, delete or alter right gets everything locked whatever mode
            ' was asked for, so the Select below is never reached.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    ' New-record mode: fields are opened with Habilita_Campo(1) only when
                    ' inserting is allowed, otherwise passed 2 and saving stays off.
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots means the first mode-4 pass after a new record
                        ' only records a baseline and writes no audit entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        ' The code box is pre-filled with the value Busca_MaxItem returns for
                        ' CD_CLASSIFICACAO on this table.
                        txt_Codigo.Text = Busca_MaxItem("CD_CLASSIFICACAO", "TBL_MATERIAIS_CLASSIFICACAO_ITEM", "")
                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode: without X_ALTERAR the branch does nothing, so buttons keep the
                    ' state mode 4 left them in.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Editar is switched off here, and that disabled state is what
                            ' Relatorio, Novo, FormClosing and KeyDown test to know a record is
                            ' being edited.
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    ' Loaded-record mode: fields go through Habilita_Campo(2), Salvar and Excluir
                    ' are disabled, and Novo and Editar follow the permission flags.
                    Case 4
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
                        ' #####   GRAVA AUDITORIA DO USUÁRIO EM CADA REGISTRO ACESSADO   ########
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If (Vetor_Dados_Anterior.Length > 1) Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_CLASSIFICACAO_ITEM", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current capture becomes the baseline for the next save of the same
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub Relatorio()
        ' Prints the record on screen: an unsaved record is saved first and printing stops if
        ' lbl_Cod is still not numeric afterwards; a record being edited prompts for a save first.
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                ' Still non-numeric means Gravar exited early, by Salvar being disabled or by a
                ' validation error, so there is no key to filter the report on.
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Editar disabled while the user holds alter rights means edits may be
                    ' pending.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Limits the report to the single record whose key is in lbl_Cod, by filtering on
            ' CD_CLASSIFICACAO.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_CLASSIFICACAO_ITEM.CD_CLASSIFICACAO} = " + lbl_Cod.Text

            Call Centra_Relatorio("rel_Materiais_Modelo.lay", "RELAÇÃO DE MODELOS CADASTRADOS.", "Relatório de Modelos Cadastrados", Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub Alterar()
        ' The btn_Editar guard makes the keyboard shortcut obey the same permission and mode rules
        ' as the button itself.
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            Else
                Call Controla_Botoes(3)
                If (txt_Codigo.Enabled = True) Then txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub Cancelar()
        ' A saved record is reloaded from the database, discarding edits on screen; an unsaved one
        ' is cleared through Type_Cast and the form returns to new-record mode.
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                ' Localizar reads its key from Codigo_Pesquisado, so the key must be placed there
                ' before the call.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub Excluir()
        ' Deletes the loaded record, or abandons an unsaved new one, after a confirmation whose
        ' default button is No; both paths end in Novo(2).
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_Cod.Text) = True Then
                    If MsgBox("Confirma Exclusão do Modelo : " + txt_Classificacao.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    Else
                        Call Loading_Inicia(False)
                        ' The delete is filtered only on the primary key held in lbl_Cod.
                        Call Deleta_Dados("TBL_MATERIAIS_CLASSIFICACAO_ITEM", "(CD_CLASSIFICACAO = " + lbl_Cod.Text + ")")
                    End If

                Else
                    If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                End If

                ' Novo(2) closes TbModelo, so the next Gravar opens a fresh empty result set
                ' rather than writing through the recordset on the deleted row.
                Call Novo(2)

                If (txt_Codigo.Enabled = True) Then txt_Codigo.Focus()

            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub Gravar(ByVal Comando As Byte)
        ' Validates both required fields, writes them through TbModelo, and reloads the record so
        ' the buttons return to loaded mode; Comando is not read.
        Try

            If btn_Salvar.Enabled = False Then
                Exit Sub
            Else
                ' Sending TAB moves focus off the current field before the error checks below run.
                SendKeys.Send("{TAB}")

                frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                Application.DoEvents()

                If Trim(txt_Classificacao.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "O Número da Classificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                If Trim(txt_OBS.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_OBS, "A Descrição da Classificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                ' Verifica_ErrorProvider is given the whole form, so errors set earlier by the
                ' Validating handlers also stop the save, not only the two checks just above.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Call Loading_Inicia(False)

                With TbModelo
                    Dim ComandoSql As String = ""
                    ' With no open recordset (first save after Load or after Novo(2)), a query for
                    ' key 0 supplies the column layout AddNew needs; the 2, 2 arguments are ADO's
                    ' dynamic cursor and pessimistic lock.
                    If .State = 0 Then
                        ComandoSql = "SELECT * FROM DBO.TBL_MATERIAIS_CLASSIFICACAO_ITEM WHERE (CD_CLASSIFICACAO = 0)"
                        .Open(ComandoSql, , 2, 2)
                        ComandoSql = String.Empty
                    End If

                    ' An unsaved record gets a new row and its creator; an existing record edits
                    ' the row Localizar left current, so TbModelo must still be on that row.
                    If IsNumeric(lbl_Cod.Text) = False Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If
                    ' The updating user and the server time from Busca_DataHora_Servidor are
                    ' written on every save, new or existing.
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DS_CLASSIFICACAO_ITEM").Value = txt_Classificacao.Text
                    .Fields("DS_OBS").Value = txt_OBS.Text
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()
                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' A new record takes its key from Busca_Identity for the table, then Localizar
                ' reloads it so the view's joined columns and the dates are shown.
                If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_CLASSIFICACAO_ITEM")
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' CancelUpdate drops pending field changes so the open recordset does not stay in edit
            ' mode after a failed Update.
            If TbModelo.State = 1 Then TbModelo.CancelUpdate()
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub Localizar()
        ' Loads the record whose key is in Codigo_Pesquisado into the form; 0 means nothing to
        ' load and the form is left as it is.
        Try
            If (Codigo_Pesquisado = 0) Then Exit Sub

            ' The form is cleared before the query, so a key with no row leaves empty fields
            ' rather than the previous record.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbModelo
                Dim Comando As String = ""
                ' Closing first lets the same recordset be reopened for another key; Gravar later
                ' writes through whatever this leaves open.
                If (.State = 1) Then .Close()
                Comando = "SELECT * FROM DBO.SEL_MATERIAIS_CLASSIFICACAO_ITEM WHERE (CD_CLASSIFICACAO = " + CStr(Codigo_Pesquisado) + ")"
                .Open(Comando, , 2, 2)
                ' The key is consumed once the query is open, so a later call with nothing new set
                ' exits at the zero check.
                Codigo_Pesquisado = 0
                Comando = String.Empty

                ' No row: the loading indicator is closed and the buttons are left unchanged.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_CLASSIFICACAO").Value) = True Then txt_Codigo.Text = .Fields("CD_CLASSIFICACAO").Value
                If IsNumeric(.Fields("CD_CLASSIFICACAO").Value) = True Then lbl_Cod.Text = .Fields("CD_CLASSIFICACAO").Value

                ' Only a numeric classification value is copied into the box, matching the
                ' digits-only filter on its KeyPress.
                If IsNumeric(.Fields("DS_CLASSIFICACAO_ITEM").Value) = True Then txt_Classificacao.Text = .Fields("DS_CLASSIFICACAO_ITEM").Value
                If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Unless the form was opened from another cadastro, the active control's text is
            ' stored in txt_DescCampo, which the Validating handlers compare against to skip
            ' unchanged fields.
            If (frm_Chamou <> "CHAMOU_CADASTRO") And (frm_Nome <> "CHAMOU_CADASTRO") Then
                If (Me.ActiveControl Is Nothing = False) Then txt_DescCampo = Me.ActiveControl.Text
            End If
            ' Mode 4 also writes the audit snapshot, so it runs only after every field has been
            ' filled.
            Call Controla_Botoes(4)
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub Novo(ByVal Comando As Byte)
        ' Comando 0 is a user request and can prompt to save pending edits; 2 also closes
        ' TbModelo; any other value just clears the form and enters new mode.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                Else
                    ' Editar disabled means a record is being edited, so its changes are offered
                    ' for saving before being discarded.
                    If (btn_Editar.Enabled = False) Then
                        If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes) Then
                            Call Gravar(0)
                            ' After a successful save Localizar sets mode 4, which disables
                            ' Salvar; Salvar still enabled or errors still showing mean the save
                            ' failed, so the form is kept as it is.
                            If btn_Salvar.Enabled = True Then Exit Sub
                            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                        End If
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbModelo.State = 1 Then TbModelo.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub frm_Materiais_Classificacao_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closes and releases both recordsets before Libera_Form, since each holds the shared
        ' connection.
        Try
            If TbModelo.State = 1 Then TbModelo.Close()
            TbModelo = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub frm_Materiais_Classificacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only users with alter rights are asked about unsaved changes; the default button is
        ' Cancel, which keeps the form open.
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' After a save attempt, e.Cancel below is set from
                            ' Verifica_ErrorProvider, so a save that fails validation keeps the
                            ' form open.
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            ' Clearing errors before the check below lets the form close after No
                            ' even when fields failed validation.
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' No.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' The form stays open whenever any error remains on it, including when nothing was
                ' being edited.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub frm_Materiais_Classificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Dispatches the configured shortcut codes; every branch requires Shift to be up and ends
        ' with Exit Sub, so one key press runs at most one action.
        Try
            If (e.KeyCode = Cd_Novo) And (e.Shift = 0) Then
                e.Handled = False
                Call Novo(0)
                If (txt_Codigo.Enabled = True) Then txt_Codigo.Focus()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Salvar) And (e.Shift = 0) Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If (e.KeyCode = Cd_Pesquisar) And (e.Shift = 0) Then
                e.Handled = False
                ' Before searching, pending edits on a record that Verifica_Localizar accepts for
                ' lbl_Cod are offered for saving, with No as default; declining also clears the
                ' errors.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If (btn_Editar.Enabled = False) Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_CLASSIFICACAO_ITEM", "CD_CLASSIFICACAO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' The suffix tells the shared search form which list to show; Localizar then loads
                ' whatever key the search left in Codigo_Pesquisado, or nothing if it left 0.
                frm_Nome = Me.Name + "_Classificacao_Item"
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Classificacao_Classificacao_Item", False, False)
                Call Localizar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Imprimir) And (e.Shift = 0) Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Editar) And (e.Shift = 0) Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Excluir) And (e.Shift = 0) Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Cancelar) And (e.Shift = 0) Then
                e.Handled = False
                ' Focus goes to the code box before Cancelar so it lands there whether the record
                ' reloads or the form is cleared.
                If (txt_Codigo.Enabled = True) Then txt_Codigo.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_InfoTab) And (e.Shift = 0) Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_CLASSIFICACAO_ITEM", "SEL_MATERIAIS_CLASSIFICACAO_ITEM")
                Exit Sub
            End If

            If (e.KeyCode = Cd_Sair) And (e.Shift = 0) Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub frm_Materiais_Classificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub frm_Materiais_Classificacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions must load first because Novo(0) below calls Controla_Botoes, which reads
            ' TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The connection and client cursor are set once here because Localizar and Gravar call
            ' Open with no connection argument.
            With TbModelo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Call Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        ' The hint text shown while the field has focus is passed to ComFocus.
        Call ComFocus(Me, txt_Classificacao, "Nome da Classificação.", 0)
    End Sub

    '###########################################################################################
    Private Sub txt_Classificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' Only digits and control characters such as Backspace are accepted from typing.
        If Not (Char.IsDigit(e.KeyChar)) AndAlso Not (Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    '###########################################################################################
    Private Sub txt_Classificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            ' Text equal to txt_DescCampo counts as unchanged and skips validation; an empty box
            ' sets the error and any other value clears it with an empty message.
            If txt_Classificacao.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Trim(txt_Classificacao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "O Número da Classificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The button sends its configured shortcut key wrapped in braces, so the click follows
            ' the same path as the keyboard.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Unlike the other buttons this opens the search form directly, with an empty second
            ' argument, and does not call Localizar afterwards.
            frm_Nome = Me.Name + "_Classificacao_Item"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub txt_Classificacao_TextChanged(sender As Object, e As EventArgs) Handles txt_Classificacao.TextChanged

    End Sub

    '###########################################################################################
    Private Sub frm_Materiais_Classificacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When opened from another cadastro with a positive key already chosen, that record is
            ' loaded as soon as the form is shown.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        ' SemFocus is called with 1 when the field loses focus.
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub

    '###########################################################################################
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    '###########################################################################################
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter without Control asks whether to save, default No; Ctrl+Enter skips the prompt.
        If (e.Modifiers <> Keys.Control) And (e.KeyCode = Keys.Enter) Then
            If MsgBox("Confirma Gravar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    '###########################################################################################
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    '###########################################################################################
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History exists only for a saved record, so a non-numeric lbl_Cod does nothing.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    '###########################################################################################
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código da Classificação.", 0)
    End Sub

    '###########################################################################################
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed one.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    '###########################################################################################
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    '###########################################################################################
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Lookup is skipped when the code is unchanged or when Verifica_Formulario_Ativo
            ' returns False for this form.
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Verifica_Formulario_Ativo(Me) = False Then
                Exit Sub
            End If

            ' An empty or non-numeric code runs no query and leaves the form unchanged.
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbLocalizar As New ADODB.Recordset
                Dim Comando As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbLocalizar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    ' The typed code goes straight into the SQL text; the query only checks that
                    ' the key exists in the base table.
                    Comando = "SELECT CD_CLASSIFICACAO  FROM DBO.TBL_MATERIAIS_CLASSIFICACAO_ITEM WHERE (CD_CLASSIFICACAO  = " + txt_Codigo.Text + ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbLocalizar, Comando)
                    Comando = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_CLASSIFICACAO").Value
                        Call Localizar()
                    Else
                        ' The code box searches for existing records and cannot create a record
                        ' under a chosen code, so an unknown code clears the box and starts a new
                        ' record.
                        MsgBox("Nenhum Registro Localizado!" + vbCrLf + "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If (txt_Codigo.Enabled = True) Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    ' This lookup recordset is local and closed here whichever branch ran.
                    .Close()
                    TbLocalizar = Nothing
                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '###########################################################################################
    Private Sub txt_OBS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_OBS.Validating
        Try
            ' Same rule as the classification box: unchanged text is skipped, blank sets the
            ' required-field error and anything else clears it.
            If txt_OBS.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Trim(txt_OBS.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_OBS, "A Descrição da Classificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_OBS, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
