' Maintains a single-table register of exit purposes (a numeric code plus a description) through
' ADO recordsets on the shared connection CnBanco. Shortcut keys drive every action: the toolbar
' buttons only send the matching key, and the KeyDown handler routes it to Novo, Gravar,
' Localizar, Alterar, Excluir, Cancelar or Relatorio. Controla_Botoes moves the form between three
' modes: 1 is new entry, 3 is editing and 4 is a record on show. Those modes, the user's
' permission row and lbl_Cod are the state every action reads. A numeric lbl_Cod marks a record
' that is already stored. Codigo_Pesquisado carries the key to load into Localizar, which resets
' it to 0.
Imports ADODB

Public Class frm_FinalidadeSaida

    ''' <summary>
    ''' Recordset used for writing. Localizar reopens it on the row it displays with a dynamic,
    ''' pessimistic cursor, and Gravar updates or adds through it. When it is closed, Gravar opens
    ''' an empty selection to add into. Novo(2) and FormClosed close it.
    ''' </summary>
    Private TbFinalidadeSaida As Recordset = New Recordset

    ''' <summary>
    ''' Permission row for this form and the current user, filled at Load. The X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR flags decide which buttons and modes are allowed. Every method that reads them
    ''' assumes the recordset is open on a row.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset

    ''' <summary>
    ''' Screen snapshots for the change log. Atual is taken each time a record is shown in mode 4,
    ''' and Anterior keeps the previous snapshot. Both are reset to a single element in mode 1, so a
    ''' length above 1 means a real earlier snapshot exists.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Queries the permission view by form name and user code into TbPermissoes, then appends a
    ''' read-only marker to the caption when all three flags are false. No return value is assigned,
    ''' so the Byte result is always 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            ' DoEvents lets the status bar repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim SQL As String = ""

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text &= " - SOMENTE LEITURA"
                'Não tem permissao alguma
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes the toolbar images from the main form's shared image list by fixed index: 0 to 9
    ''' follow the button order and 96 is the history button. If an index is missing, the exception
    ''' goes to Trata_Erros and the assignments after it are skipped.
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

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 is a blank new entry, 3 is editing the shown record, 4
    ''' is a record just loaded or saved. Any other value changes only the status text. A user with
    ''' none of the three permissions always gets locked fields and disabled action buttons, and the
    ''' Select is skipped. In that case no next code is shown and no log snapshot is taken.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'desabilita controles
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 ' Novo ou Cancelar
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' With include permission the fields open for typing. Otherwise they
                            ' stay in the locked state that is also used for read-only users.
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is offered in new mode because, for an unsaved record,
                            ' Excluir asks to cancel the entry instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        'zerar o vetor de observações, para gravar somente as novas.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        'controle dos botoes
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The next code is only shown here. Gravar decides between insert and
                        ' update by lbl_Cod and takes the real key from Busca_Identity after the
                        ' insert. A code typed into this box starts a search in
                        ' txt_Codigo_Validating.
                        txtCodigo.Text = Busca_MaxItem("CD_FINALIDADE_SAIDA", "TBL_FINALIDADE_SAIDA", "")
                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission nothing changes, so the fields stay locked from
                    ' mode 4.
                    Case 3 ' Alterar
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
                    ' Editar is enabled only in this mode. Relatorio, Novo, FormClosing and the
                    ' search shortcut all treat a disabled Editar as a sign that an edit or new
                    ' entry is pending.
                    Case 4 ' Localizar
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

                        'log de alterações, para verificar se houve alteração com todas as informações referentes ao registro
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINALIDADE_SAIDA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The snapshot just taken becomes the baseline for the next save of the
                        ' same record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Makes sure the printed record is stored. An unsaved new record is saved first, and printing
    ''' stops if it still has no numeric code (for example, validation failed). A stored record that
    ''' is being edited by a user with alter permission gets a save prompt first.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print settings form opens before the report is built.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to the current record. For code 7 the formula becomes
            ' {TBL_FINALIDADE_SAIDA.CD_FINALIDADE_SAIDA} = 7.
            Ds_Formula_Relatorio = "{TBL_FINALIDADE_SAIDA.CD_FINALIDADE_SAIDA} = " & lbl_Cod.Text

            Centra_Relatorio("rel_finalidade_saida.lay", "RELAÇÃO DE FINALIDADE DE SAÍDAS CADASTRADAS.", "Relatório de Finalidade de Saída Cadastrados", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
    Private Sub Alterar()

        Try
            ' Guarded by the button state so the shortcut key does nothing where the button is
            ' disabled.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txtFinalidadeSaida.Enabled = True Then txtFinalidadeSaida.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' For a stored record, reloads it from the database and drops unsaved edits. For a new entry,
    ''' clears the screen and stays in new mode.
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
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
    Private Sub Excluir()

        Try
            ' Guarded by the button state, like the other shortcut actions.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão de Finalidade de Saída : " & txtFinalidadeSaida.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_FINALIDADE_SAIDA", "(CD_FINALIDADE_SAIDA = " & lbl_Cod.Text & ")")
            Else
                ' For an unsaved entry this path only discards the typed data after confirmation.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Comando 2 skips the save prompt and closes the recordset, so the next save opens a
            ' fresh empty selection instead of writing to the deleted or discarded row.
            Call Novo(2)

            If txtFinalidadeSaida.Enabled = True Then txtFinalidadeSaida.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Saves the screen, then reloads the record through Localizar. Salvar is still enabled after
    ''' this method only when it stopped early. Novo checks exactly that to decide whether the save
    ''' worked.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Moving focus with TAB, followed by DoEvents, lets the current field's Validating
            ' handler run so its error mark is up to date before the checks below.
            Call SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txtFinalidadeSaida.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txtFinalidadeSaida, "Nome da Finalidade de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Blocks the save while any field on the form still carries an error mark. Focus then
            ' goes to the first failing field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbFinalidadeSaida
                Dim SQL As String = ""

                ' A closed recordset means there is no loaded row, as on the first save or after
                ' Novo(2). Selecting code 0 yields an empty but updatable set that AddNew can
                ' append to.
                If .State = ObjectStateEnum.adStateClosed Then
                    SQL = "SELECT * FROM DBO.TBL_FINALIDADE_SAIDA WHERE (CD_FINALIDADE_SAIDA = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic) 'abre o arquivo para gravação
                    SQL = String.Empty
                End If

                ' A non-numeric lbl_Cod marks a new record. Creator and creation time are written
                ' only on insert, while the updating user and update time are written on every
                ' save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_FINALIDADE_SAIDA").Value = txtFinalidadeSaida.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'retorna o codigo gerado automaticamente
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_FINALIDADE_SAIDA")
            End If

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. Cancelling a pending edit on a positioned recordset keeps a
            ' half-filled AddNew or change from staying pending after the error.
            If TbFinalidadeSaida.State = 1 AndAlso Not TbFinalidadeSaida.BOF AndAlso Not TbFinalidadeSaida.EOF Then TbFinalidadeSaida.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Localizar()

        Try
            ' Codigo_Pesquisado at 0 means nothing to load. This is how Shown, the search shortcut
            ' and Cancelar can call this method safely when no code was chosen.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbFinalidadeSaida
                Dim SQL As String = ""

                ' The recordset is reopened on the chosen row so that Gravar later updates exactly
                ' that row.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                SQL = "SELECT * FROM DBO.TBL_FINALIDADE_SAIDA WHERE (CD_FINALIDADE_SAIDA = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic) 'abre o arquivo para gravação

                ' Resetting the shared code keeps a later call from reloading the same record by
                ' mistake.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                If IsNumeric(.Fields("CD_FINALIDADE_SAIDA").Value) Then lbl_Cod.Text = .Fields("CD_FINALIDADE_SAIDA").Value
                If IsNumeric(.Fields("CD_FINALIDADE_SAIDA").Value) Then txtCodigo.Text = .Fields("CD_FINALIDADE_SAIDA").Value
                ' Null columns leave the previous control text as set by Type_Cast.
                If IsDBNull(.Fields("DS_FINALIDADE_SAIDA").Value) = False Then txtFinalidadeSaida.Text = .Fields("DS_FINALIDADE_SAIDA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' Storing the active control's text makes its Validating handler exit early when the
            ' user leaves without changing it. Loaded values are therefore not revalidated or
            ' searched again.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it needs Novo enabled and offers to save a pending edit.
    ''' Comando 2 is used after deletion: it closes the recordset. In both cases the form is then
    ''' cleared and set to mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A successful save leaves Salvar disabled through mode 4. If Salvar is
                        ' still enabled, the save failed, and clearing the form would lose the
                        ' user's data.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbFinalidadeSaida.State = ObjectStateEnum.adStateOpen Then
                    TbFinalidadeSaida.Close()
                End If
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both recordsets before handing the form to Libera_Form.
    ''' </summary>
    Private Sub frmFinalidadeSaida_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbFinalidadeSaida.State = ObjectStateEnum.adStateOpen Then TbFinalidadeSaida.Close()
            TbFinalidadeSaida = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_FinalidadeSaida_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Only users with alter permission are asked about unsaved work. A disabled Editar
            ' means an edit or new entry is pending.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        ' Cancel is the default button, so pressing Enter keeps the form open.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Clearing errors lets the check below allow the close. The form is
                            ' disposed here only when the MDI parent is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                'valida tela, caso tenha alguma pendencia não fecha.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The single dispatch point for the shortcut keys held in the Cd_ globals. Keys pressed with
    ''' Shift are ignored. Toolbar clicks arrive here too, through SendKeys.
    ''' </summary>
    Private Sub frm_FinalidadeSaida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txtFinalidadeSaida.Enabled = True Then txtFinalidadeSaida.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                ' Before searching away from a pending edit, offers to save when
                ' Verifica_Localizar reports it. No is the default.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINALIDADE_SAIDA", "CD_FINALIDADE_SAIDA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Errors left after the prompt stop the search, so unsaved invalid data is not
                ' silently replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' The search form opens with frm_Nome set to this form's name. Localizar then
                ' loads whatever Codigo_Pesquisado holds and does nothing when it is still 0.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_FinalidadeSaida", False, False)
                Call Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txtFinalidadeSaida.Enabled = True Then txtFinalidadeSaida.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FINALIDADE_SAIDA", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_FinalidadeSaida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab processes every key pressed on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions must load before Novo(0), because Controla_Botoes reads TbPermissoes. The
    ''' connection is set on TbFinalidadeSaida before any Open, because Gravar and Localizar open it
    ''' without passing a connection.
    ''' </summary>
    Private Sub frm_FinalidadeSaida_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbFinalidadeSaida
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub


   Private Sub txtFinalidadeSaida_GotFocus(sender As Object, e As EventArgs) Handles txtFinalidadeSaida.GotFocus
        ' Focus and lost-focus helpers give the field its hint text and visual state.
        Call ComFocus(Me, txtFinalidadeSaida, "Nome da Finalidade de Saída.", 0)
    End Sub
    Private Sub txtFinalidadeSaida_LostFocus(sender As Object, e As EventArgs) Handles txtFinalidadeSaida.LostFocus
        Call SemFocus(Me, txtFinalidadeSaida, 1)
    End Sub
    Private Sub txtFinalidadeSaida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFinalidadeSaida.KeyPress
        ' Each typed character is passed through Letras before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Skips validation when the text equals txt_DescCampo, the value recorded when the record was
    ''' shown. A blank name sets the error mark, and any other text clears it with an empty message.
    ''' </summary>
    Private Sub txtFinalidadeSaida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFinalidadeSaida.Validating
        Try
            If txtFinalidadeSaida.Text = txt_DescCampo Then Exit Sub
            If Trim(txtFinalidadeSaida.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtFinalidadeSaida, "O Nome da Finalidade de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtFinalidadeSaida, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

 
    ''' <summary>
    ''' The toolbar buttons do not call actions directly. Each one sends its shortcut key, so a
    ''' click goes through the same KeyDown path and permission guards as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search shortcut runs.
            frm_Chamou = Me.Name
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

   
    ''' <summary>
    ''' When another screen opens this form with frm_Nome set to CHAMOU_CADASTRO and a code waiting
    ''' in Codigo_Pesquisado, that record is loaded after Load has put the form into new mode.
    ''' </summary>
    Private Sub frm_FinalidadeSaida_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history is only available for a stored record. frm_Nome tells the log form which
    ''' screen asked.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txtCodigo.GotFocus
        Call ComFocus(Me, txtCodigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Each typed character code is passed through Numeros and converted back to a character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txtCodigo.LostFocus
        Call SemFocus(Me, txtCodigo, 1)
    End Sub
    ''' <summary>
    ''' Treats a typed code as a search. If a row exists, for example code 12, Localizar shows it. A
    ''' code with no row, for example 999, shows a notice, clears both boxes and starts a new entry
    ''' through Novo(0), which may first offer to save.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        Try
            If txtCodigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txtCodigo.Text) = True Then
                Dim MeuRs As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim MeuComandoSQL As String

                With MeuRs

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    MeuComandoSQL = "SELECT CD_FINALIDADE_SAIDA FROM DBO.TBL_FINALIDADE_SAIDA WHERE (CD_FINALIDADE_SAIDA = " & txtCodigo.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, MeuRs, MeuComandoSQL)
                    MeuComandoSQL = String.Empty

                    ' The client-side cursor set above lets RecordCount report the number of
                    ' matching rows.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_FINALIDADE_SAIDA").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & _
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txtFinalidadeSaida.Enabled = True Then txtFinalidadeSaida.Focus()
                        txtCodigo.Text = ""
                        txtFinalidadeSaida.Text = ""
                        Call Novo(0)
                    End If

                    ' This temporary recordset is closed here because it is used only for the
                    ' existence check.
                    .Close()

                    MeuRs = Nothing

                End With

            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

End Class
