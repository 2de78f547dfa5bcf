''' <summary>
''' Maintains rows of TBL_IMPOSTOS_RETIDOS, each holding a code, description, group code, assessment
''' period and variation value, with user permissions read from TbPermissoes deciding which actions
''' are open. Load fills the permissions, binds TbImpostoRetido to the shared connection and starts
''' a new record through Novo. Toolbar buttons only send keystrokes, and the form's KeyDown handler
''' turns each key into Novo, Gravar, Localizar, Alterar, Excluir, Cancelar, Relatorio or Close, so
''' a button and its key run the same code. Localizar loads the code held in the shared
''' Codigo_Pesquisado, resets it to 0 and ends in Controla_Botoes(4), which snapshots the screen and
''' passes the previous and current snapshots to Grava_Vetor_Dados_Tela. A disabled btn_Editar
''' serves as the form's "record being edited or created" flag, and Novo, the search key and
''' FormClosing all test it before offering to save.
''' </summary>
Public Class frm_Contabil_Imposto_Variacao
    ''' <summary>
    ''' Shared by Gravar (writes), Localizar (closes and reopens it on the view), Novo(2) and
    ''' FormClosed (close). Load sets its connection and client-side cursor once, and later Open
    ''' calls rely on those settings.
    ''' </summary>
    Dim TbImpostoRetido As New ADODB.Recordset
    ''' <summary>
    ''' Filled at Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are
    ''' read by Controla_Botoes, KeyDown and FormClosing, so every one of those reads needs the
    ''' recordset open and on a row.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshots for change logging. A length of 1 means no snapshot has been taken yet.
    ''' Controla_Botoes(1) resets both arrays to that length, and Controla_Botoes(4) logs only when
    ''' the previous one is longer than 1.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Looks up this form's row in the permissions view for the current user code and marks the
    ''' title " - SOMENTE LEITURA" when none of the include, delete or change rights is set.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The form is matched by its Name and the user by the numeric Codigo_Usuario, so
                ' exactly these two values select the permission row.
                Dim cSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " &
                                     "(DS_NOMEFORM = '" & Me.Name & "') AND " &
                                     "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, cSql)

                cSql = String.Empty

                ' Read-only only when all three rights are False. Any single right, for example
                ' X_ALTERAR alone, keeps the title unchanged.
                If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                    Me.Text += " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Icons are taken by fixed position from the shared image list. If an index is missing, the
    ''' exception stops the remaining assignments and goes to Trata_Erros, so the buttons after it
    ''' keep no image.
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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando values other than 1, 3 and 4 only update the status bar. The read-only check runs
    ''' first and overrides every Comando.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Comando
            '1 - Novo
            '3 - Editar
            '4 - Pesquisar

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                ' A user with no include, delete or change right gets disabled fields and buttons
                ' whatever Comando is, so the Case 4 snapshot and logging never run for that user.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' New record: fields and Salvar open only with X_INCLUIR. Excluir is
                        ' enabled with them so that the current entry can be discarded through
                        ' Excluir.
                        If TbPermissoes!X_INCLUIR = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots means the first Localizar after this new record
                        ' is saved only stores a snapshot and logs nothing, since there is no
                        ' earlier state to compare against.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' btn_Editar is turned off on purpose: Novo(0), the search key and
                        ' FormClosing read a disabled btn_Editar as "unsaved data on screen" and
                        ' offer to save.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Proposes the next code from Busca_MaxItem on CD_IMPOSTO. Gravar asks
                        ' again if the field is no longer numeric at save time.
                        txt_Codigo.Text = Busca_MaxItem("CD_IMPOSTO", "TBL_IMPOSTOS_RETIDOS", "")

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without X_ALTERAR this case changes nothing, so buttons and fields stay
                        ' as the previous state left them.
                        If TbPermissoes!X_ALTERAR = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Disabling Editar marks the form as in edit state, which the save
                            ' prompts depend on.
                            btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        'Pesquisar
                        Habilita_Campo(2, Me)
                        ' Browse state after a record is loaded: Novo and Editar follow the user's
                        ' rights, while Salvar, Excluir and Cancelar are closed until editing
                        ' starts.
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
                        ' Captures the fields as loaded. When an earlier snapshot exists, both are
                        ' passed with the table and code to Grava_Vetor_Dados_Tela. For example,
                        ' loading record 5 stores a first snapshot without logging; editing and
                        ' saving then reloads through Localizar, and this call receives the new
                        ' values plus those from the first load.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_IMPOSTOS_RETIDOS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next Case 4 call.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The btn_Editar test makes the keyboard shortcut obey the same state as the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            ' Case 3 enables the fields only if the user holds X_ALTERAR.
            Controla_Botoes(3)
            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code reloads the stored row through Localizar, discarding edits on screen. If that
    ''' code has no row, Localizar only proposes a new code and leaves the buttons as they are. A
    ''' non-numeric code restarts a blank new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txt_Codigo.Text) Then
                Codigo_Pesquisado = txt_Codigo.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code deletes the row with that CD_IMPOSTO after confirmation; otherwise the user
    ''' confirms dropping the entry. Both prompts default to No (second button), and both Yes paths
    ''' finish in Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) Then
                ' The prompt shows the description so the user can see which row will be removed.
                If MsgBox("Confirma Exclusão da Conta : " & txt_Descricao.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Loading_Inicia(False)

                ' The condition is built from the code text, which has passed the IsNumeric test
                ' above.
                Deleta_Dados("TBL_IMPOSTOS_RETIDOS", "(CD_IMPOSTO = " & txt_Codigo.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Novo(2) skips the "save record?" prompt and closes TbImpostoRetido, so the next
            ' Gravar reopens it from a closed state.
            Novo(2)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the four required fields and then inserts or updates through TbImpostoRetido. A
    ''' failed validation or an exception leaves btn_Salvar enabled, which Novo(0) uses to detect
    ''' that the save did not happen. On success the record is reloaded so labels and logging are
    ''' refreshed.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' The queued Tab is processed by the DoEvents below and moves focus off the current
            ' field, so that field's Validating handler runs before the required-field checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' An empty or non-numeric code gets the next free code before saving.
            If Not IsNumeric(txt_Codigo.Text) Then
                txt_Codigo.Text = Busca_MaxItem("CD_IMPOSTO", "TBL_IMPOSTOS_RETIDOS", "")
            End If

            ' Each empty field adds its own error. The checks are not short-circuited, so all
            ' missing fields are flagged at once, alongside any errors already set by the
            ' Validating handlers (for example an unknown group).
            If Trim(txt_Descricao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Descrição do Imposto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Grupo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Nr_Periodo_Apuracao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Periodo_Apuracao, "Período é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Vl_Variacao_Imposto.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Variacao_Imposto, "Variação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any remaining error message on the form blocks the save. Focus goes to an errored
            ' field and the buttons stay in edit state.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbImpostoRetido
                Dim cSql As String

                ' When closed, the recordset is opened on a query for CD_IMPOSTO = 0 so that it
                ' can take an AddNew. The arguments 2, 2 are the ADO values for a dynamic cursor
                ' and pessimistic locking.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    cSql = "SELECT TBL_IMPOSTOS_RETIDOS.* " &
                           "FROM DBO.TBL_IMPOSTOS_RETIDOS " &
                           "WHERE (CD_IMPOSTO = 0)"
                    .Open(cSql, , 2, 2)

                    cSql = String.Empty
                End If
                ' Insert or update is decided by whether the code exists in the table. Only an
                ' insert records the creating user; both paths stamp the user who changed the row.
                ' An update writes into the row TbImpostoRetido is on, which after Localizar is
                ' the row for this code.
                If Verifica_Existe(txt_Codigo.Text, "TBL_IMPOSTOS_RETIDOS", "CD_IMPOSTO", 0) = False Then
                    .AddNew()
                    !CD_USUARIO = Codigo_Usuario
                End If
                !CD_USUARIOAT = Codigo_Usuario
                !CD_IMPOSTO = txt_Codigo.Text
                !DS_IMPOSTO = txt_Descricao.Text
                !CD_GRUPO_IMPOSTO = txt_Grupo.Text
                !NR_PERIODO_APURACAO = txt_Nr_Periodo_Apuracao.Text
                !VL_VARIACAO_IMPOSTO = txt_Vl_Variacao_Imposto.Text
                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
                ' DT_ATUALIZACAO is taken from server time (Busca_DataHora_Servidor) rather than
                ' the client clock just before this commit.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading through Localizar fills the view-only labels (group name, logins, dates)
            ' and ends in Controla_Botoes(4), which logs the before and after snapshots.
            Codigo_Pesquisado = txt_Codigo.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is the ADO open state. Pending changes on the current row are cancelled so
            ' that a later Gravar does not carry a half-applied AddNew or edit.
            If TbImpostoRetido.State = 1 AndAlso Not TbImpostoRetido.BOF AndAlso Not TbImpostoRetido.EOF Then TbImpostoRetido.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose code is in the shared Codigo_Pesquisado, which is set by Cancelar,
    ''' Gravar, the code field's Validating handler or an outside caller. A value of 0 means nothing
    ''' to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbImpostoRetido
                ' The recordset is closed first because the same object is reopened with a new
                ' query.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Dim cSql As String = "SELECT SEL_IMPOSTOS_RETIDOS.* " &
                                     "FROM DBO.SEL_IMPOSTOS_RETIDOS " &
                                     "WHERE (CD_IMPOSTO = " & Codigo_Pesquisado & ")"

                ' The view supplies joined columns (DS_GRUPO, DS_LOGIN, DS_LOGINAT, DT_CADASTRO)
                ' that the table alone does not have.
                .Open(cSql, , 2, 2)
                ' Clearing the code right after use stops a later Localizar or Shown from
                ' reloading a stale value.
                Codigo_Pesquisado = 0
                cSql = String.Empty

                ' Not found: only the code field changes, to a proposed new code. The other fields
                ' and the buttons keep their current state.
                If .RecordCount <= 0 Then
                    txt_Codigo.Text = Busca_MaxItem("CD_IMPOSTO", "TBL_IMPOSTOS_RETIDOS", "")
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it holds a usable value, so a NULL in the
                ' database leaves the field as Type_Cast set it instead of raising a conversion
                ' error.
                If IsNumeric(!CD_IMPOSTO) Then
                    txt_Codigo.Text = !CD_IMPOSTO
                End If
                If Not IsDBNull(!DS_IMPOSTO) Then
                    txt_Descricao.Text = !DS_IMPOSTO
                End If
                If Not IsDBNull(!CD_GRUPO_IMPOSTO) Then
                    txt_Grupo.Text = !CD_GRUPO_IMPOSTO
                End If
                If Not IsDBNull(!NR_PERIODO_APURACAO) Then
                    txt_Nr_Periodo_Apuracao.Text = !NR_PERIODO_APURACAO
                End If
                If Not IsDBNull(!VL_VARIACAO_IMPOSTO) Then
                    txt_Vl_Variacao_Imposto.Text = !VL_VARIACAO_IMPOSTO
                End If

                If Not IsDBNull(!DS_GRUPO) Then
                    lbl_Grupo.Text = !DS_GRUPO
                End If

                If IsDate(!DT_CADASTRO) Then
                    lbl_DtCadastro.Text = !DT_CADASTRO
                End If
                If IsDate(!DT_ATUALIZACAO) Then
                    lbl_DtAtualizacao.Text = !DT_ATUALIZACAO
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(!DS_LOGIN) Then
                    lbl_Usuario.Text = !DS_LOGIN
                End If
                If Not IsDBNull(!DS_LOGINAT) Then
                    lbl_UsuarioAt.Text = !DS_LOGINAT
                End If

            End With

            ' txt_DescCampo records the focused control's loaded text. The Validating handlers
            ' compare against it to skip re-validation, so a code field still showing the loaded
            ' "7" does not trigger another load.
            If Me.ActiveControl Is Nothing = False Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Browse state plus snapshot and change logging, as in Controla_Botoes Case 4.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request (key, button or Load): it obeys btn_Novo and may offer to save.
    ''' Comando 2 comes after Excluir and closes the recordset. Any other value skips both steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' A disabled btn_Editar means a record is being edited. If the user chooses to
                ' save and btn_Salvar is still enabled afterwards, Gravar failed, so the form is
                ' not cleared and the entered data stays on screen.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbImpostoRetido.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbImpostoRetido.Close()
                End If
            End If

            ' Type_Cast runs on the whole form before Controla_Botoes(1) sets new-record mode and
            ' proposes a code.
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets if open and drops the references before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Contabil_Imposto_Variacao_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbImpostoRetido.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbImpostoRetido.Close()
            End If
            TbImpostoRetido = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every action arrives here as a key code (Cd_*), whether typed or sent by a toolbar button.
    ''' Each branch requires Shift to be up.
    ''' </summary>
    Private Sub frm_Contabil_Imposto_Variacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' With change rights and a record in edit state, the user is offered a save before
                ' searching when Verifica_Localizar returns True. Answering No clears the error
                ' marks.
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_IMPOSTOS_RETIDOS", "CD_IMPOSTO", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Errors left by a failed save or by validation stop the search, so the unsaved
                ' data is kept.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' The search form is told the caller through frm_Nome. After Centra_Pesquisa
                ' returns, Localizar loads whatever Codigo_Pesquisado holds; if it is still 0,
                ' nothing changes.
                frm_Nome = Me.Name & "_Imposto"
                Centra_Pesquisa(frm_PesqPadrao, Me.Name, False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the code field before Cancelar reloads or clears the record.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table and the view this form reads from.
                Informacao_Tabelas(Me, "TBL_IMPOSTOS_RETIDOS", "SEL_IMPOSTOS_RETIDOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Contabil_Imposto_Variacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Descricao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descricao.GotFocus
        Try
            ' Sets this field's help text when it receives focus.
            ComFocus(Me, txt_Descricao, "Nome da Conta.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Descricao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Descricao.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Descricao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descricao.LostFocus
        Try
            ' Runs SemFocus for this field when it loses focus.
            SemFocus(Me, txt_Descricao, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unchanged text (equal to txt_DescCampo) skips validation. Otherwise an empty description
    ''' sets the error and any other text clears it with an empty message. Focus is never held,
    ''' since e.Cancel is not set.
    ''' </summary>
    Private Sub txt_Descricao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Descricao.Validating
        Try
            If txt_Descricao.Text = txt_DescCampo Then
                Exit Sub
            End If
            If Trim(txt_Descricao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Descrição do Imposto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The key name from Busca_Descricao_Tecla is wrapped in braces for SendKeys; if it
            ' returns F2, the string sent is {F2}. The form's KeyDown then runs the action.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only on this button path; pressing the search key directly leaves
            ' it unchanged.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Grupo do Imposto.", 0)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Key combinations with Ctrl are ignored. The search key Cd_Campo_Pesq opens the group search
    ''' just as the button does.
    ''' </summary>
    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.Modifiers = Keys.Control Then
                Exit Sub
            End If
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty group clears the description label. Otherwise CD_GRUPO is looked up with single
    ''' quotes doubled, so A'B becomes 'A''B'. An unknown code sets the error and cancels
    ''' validation, keeping focus in the field; a found code shows DS_GRUPO and clears the error.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If Trim(txt_Grupo.Text) <> "" Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset
                With Tb
                    .ActiveConnection = cnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim cSql As String = "SELECT DS_GRUPO FROM DBO.TBL_IMPOSTOS_GRUPO WHERE CD_GRUPO = '" & Replace(txt_Grupo.Text, "'", "''") & "'"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, cSql)

                    cSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = !DS_GRUPO
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tb = Nothing
            Else
                lbl_Grupo.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only when the opener set frm_Nome to "CHAMOU_CADASTRO" and left a positive code in
    ''' Codigo_Pesquisado is that record loaded as soon as the form appears.
    ''' </summary>
    Private Sub frm_Contabil_Imposto_Variacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contabil_Imposto_Variacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Permissions must load first, because Novo(0) at the end calls Controla_Botoes, which
            ' reads TbPermissoes.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The connection and client cursor are set before any Open, since Gravar and Localizar
            ' open this recordset with only a query.
            With TbImpostoRetido
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contabil_Imposto_Variacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with change rights are asked. A disabled btn_Editar means unsaved data.
            ' The default button is Cancel, which keeps the form open.
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' With No, the form disposes itself only when the MDI parent is
                            ' closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Yes
                            Gravar(0)
                    End Select
                End If
                ' An error left on the form, for example after a failed Gravar, cancels the close
                ' so the data is not lost.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código do Imposto.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The character code is filtered through Numeros and converted back to a character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Unchanged text is skipped. If the typed code exists, the record loads; for example, typing
    ''' 12 with a row 12 present sets Codigo_Pesquisado to 12 and calls Localizar. A code that is
    ''' not found leaves the entered fields as they are, and Gravar later inserts under that code.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Codigo.Text) Then
                Dim Tb As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With Tb
                    .ActiveConnection = cnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The condition is built from the text only after the IsNumeric test above.
                    Dim cSql As String = "SELECT CD_IMPOSTO FROM DBO.TBL_IMPOSTOS_RETIDOS WHERE (CD_IMPOSTO = " & txt_Codigo.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, cSql)

                    cSql = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = !CD_IMPOSTO
                        Localizar()
                    End If
                    .Close()
                End With
                Tb = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nr_Periodo_Apuracao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Periodo_Apuracao.GotFocus
        ComFocus(Me, txt_Nr_Periodo_Apuracao, "Período da Apuração Contábil.", 0)
    End Sub

    Private Sub txt_Nr_Periodo_Apuracao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Periodo_Apuracao.LostFocus
        SemFocus(Me, txt_Nr_Periodo_Apuracao, 1)
    End Sub

    Private Sub txt_Nr_Periodo_Apuracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nr_Periodo_Apuracao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same pattern as the description: unchanged text skips, empty text sets the error, anything
    ''' else clears it.
    ''' </summary>
    Private Sub txt_Nr_Periodo_Apuracao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Nr_Periodo_Apuracao.Validating
        Try
            If txt_Nr_Periodo_Apuracao.Text = txt_DescCampo Then
                Exit Sub
            End If
            If Trim(txt_Nr_Periodo_Apuracao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Periodo_Apuracao, "Período Apuração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Periodo_Apuracao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vl_Variacao_Imposto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Variacao_Imposto.GotFocus
        ComFocus(Me, txt_Vl_Variacao_Imposto, "Valor Variação Imposto.", 0)
    End Sub

    Private Sub txt_Vl_Variacao_Imposto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Variacao_Imposto.LostFocus
        SemFocus(Me, txt_Vl_Variacao_Imposto, 1)
    End Sub

    Private Sub txt_Vl_Variacao_Imposto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_Variacao_Imposto.KeyPress
        ' Same character filter as the code and period fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Enter in the last field offers to save, with No as the default. Ctrl combinations are
    ''' ignored.
    ''' </summary>
    Private Sub txt_Vl_Variacao_Imposto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vl_Variacao_Imposto.KeyDown
        Try
            If e.Modifiers = Keys.Control Then
                Exit Sub
            End If
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Imposto?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                    Gravar(0)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unchanged text skips validation; otherwise an empty value sets the error and any other text
    ''' clears it.
    ''' </summary>
    Private Sub txt_Vl_Variacao_Imposto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Variacao_Imposto.Validating
        Try
            If txt_Vl_Variacao_Imposto.Text = txt_DescCampo Then
                Exit Sub
            End If
            If Trim(txt_Vl_Variacao_Imposto.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Variacao_Imposto, "Valor Variação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Variacao_Imposto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History opens only for a record with a numeric code. frm_Nome tells the log form which
        ' form called it.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            frm_Nome = Me.Name
            ' Opens the standard search with this form's name passed as a literal string.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Imposto_Variacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
