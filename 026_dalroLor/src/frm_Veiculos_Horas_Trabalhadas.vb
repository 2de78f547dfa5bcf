''' <summary>
''' Edits one header row of TBL_VEICULOS_HORAS_TRABALHADAS (vehicle, launch date, optional obra and
''' notes) through the recordset TbGrupo, which stays open between calls so that Gravar can update
''' the row Localizar loaded. Toolbar buttons do not act directly: each one sends its configured key
''' with SendKeys, and the form's KeyDown handler sends it on to Novo, Gravar, Localizar, Alterar,
''' Excluir, Cancelar or Relatorio. Controla_Botoes sets the buttons from the TbPermissoes flags and
''' a mode (1 new, 3 edit, 4 view), and mode 4 also takes the screen snapshots used for the change
''' log. Gravar always finishes through Localizar, which needs the shared Codigo_Pesquisado set
''' first and ends in mode 4. Load must fill TbPermissoes before Novo(0), because every mode change
''' reads those flags.
''' </summary>
Public Class frm_Veiculos_Horas_Trabalhadas
    ''' <summary>
    ''' Holds the record on screen. Localizar and Gravar open it as dynamic with pessimistic
    ''' locking. Novo(2) and FormClosed close it. Gravar reuses it while it is open and lbl_Cod
    ''' holds a code, so the field assignments there edit the loaded row instead of adding one.
    ''' </summary>
    Dim TbGrupo As New ADODB.Recordset
    ''' <summary>
    ''' Filled once at Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields
    ''' are read in Controla_Botoes, Relatorio, FormClosing, KeyDown and txt_OBS_KeyDown, so it must
    ''' be open before any of those run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset        ' Tabela com as permissões do Usuário para o Form.
    ''' <summary>
    ''' Read from the first row of the filial configuration at Load. A value of 0 or 2 disables
    ''' btn_Custos. If the configuration has no table or no row, it keeps its default of 0, so the
    ''' button is disabled.
    ''' </summary>
    Dim Nr_Regime_Apuracao_Custo As Integer
    ''' <summary>
    ''' Both are String arrays. A length of 1 means no snapshot has been taken yet.
    ''' Controla_Botoes(1) resets both to that length, and mode 4 writes a log entry only when the
    ''' previous snapshot is longer than 1.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String   ' Log de Alterações

    ''' <summary>
    ''' Opens this user's permission row for this form name into TbPermissoes, using a client
    ''' cursor, and marks the caption read-only when the row grants no insert, delete or edit right.
    ''' Only the current row of the result is inspected.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim Comando_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbPermissoes, Comando_Sql)
            Comando_Sql = String.Empty

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Each button takes a fixed position in the shared image list of frm_Principal. The positions
    ''' here must follow that list's order, so reordering the list changes these icons.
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
            btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the field and button state for a mode: 1 starts a new record, 3 edits the loaded one, 4
    ''' views it after a load or save. Any other value changes no button but still runs
    ''' Formata_Campos and resets the status text. The read-only branch ignores the mode entirely,
    ''' so read-only users never reach the change-log code in mode 4.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three rights gets fields passed to Habilita_Campo with 2 and
            ' every data button disabled, whatever mode was asked for.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In a new record, Excluir stays usable because Excluir treats an unsaved
                        ' record as "cancel entry". Without insert right, the fields are passed to
                        ' Habilita_Campo with 2 and neither save nor delete can be used.
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' The reset keeps a fresh insert out of the log. New record: Anterior has
                        ' length 1 → Gravar → Localizar → mode 4 takes the first snapshot,
                        ' Anterior is still length 1, so nothing is logged and Anterior becomes
                        ' that snapshot. A later edit and save produces a second snapshot, which
                        ' is logged against the first.
                        ReDim Vetor_Dados_Atual(0) ' Log de Alterações
                        ReDim Vetor_Dados_Anterior(0) ' Log de Alterações
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode. Without edit right nothing changes, so the form stays in view
                    ' mode. Delete follows the separate delete right.
                    Case 3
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
                    ' View mode after a load or save. Novo and Editar follow their rights. Save,
                    ' delete and cancel are off until Novo or Alterar changes mode.
                    Case 4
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
                        ' The current screen values become the new snapshot. They are compared
                        ' with the previous one, and the comparison is written under the code in
                        ' lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)  ' Log de Alterações
                        If Vetor_Dados_Anterior.Length > 1 Then ' Log de Alterações
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_VEICULOS_HORAS_TRABALHADAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)  ' Log de Alterações
                        End If
                        ' The snapshot just taken becomes the baseline for the next save of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual ' Log de Alterações
                End Select
            End If
            ' Runs after every mode change, including the read-only branch.
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints only a saved record. An unsaved one is saved first, and the report is abandoned if
    ''' that save leaves lbl_Cod without a code (validation failed or saving disabled). For a saved
    ''' record, a user with edit right is asked to save while btn_Editar is off, which is the case
    ''' during editing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes!X_ALTERAR = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Shows the print configuration form before the report is built.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared formula limits the report to the current CD_LANCAMENTO. For example, code
            ' 57 gives "{TBL_VEICULOS_HORAS_TRABALHADAS.CD_LANCAMENTO} = 57". It is set before
            ' Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{TBL_VEICULOS_HORAS_TRABALHADAS.CD_LANCAMENTO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Entidade_Grupos.lay", "RELAÇÃO DE HORAS TRABALHADAS.", "Relatório de Horas Trabalhadas")

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while btn_Editar is enabled, which in this code means view mode for a user with
    ''' edit right. It switches to mode 3 and puts the cursor on the vehicle field.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)
                If txt_Veiculo.Enabled = True Then
                    txt_Veiculo.Focus()
                End If
                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database, which drops unsaved edits and returns to mode
    ''' 4. An unsaved one is passed through Type_Cast and left in mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If


        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while btn_Excluir is enabled. A saved record is deleted after confirmation. An
    ''' unsaved one is only discarded after a "cancel entry" confirmation. Both paths end in Novo(2)
    ''' with a blank form.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = True Then
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_Cod.Text) = True Then
                    ' vbDefaultButton2 makes "No" the default answer, so pressing Enter keeps the
                    ' record.
                    If MsgBox("Confirma Exclusão da Tabela de Frete : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If

                    Call Loading_Inicia(False)
                    ' Item rows tied to the lancamento are removed before the header row they
                    ' point to.
                    Call Deleta_RegTabela("TBL_VEICULOS_HORAS_TRABALHADAS_ITENS", "CD_LANCAMENTO", lbl_Cod.Text)
                    Call Deleta_Dados("TBL_VEICULOS_HORAS_TRABALHADAS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                Else
                    If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                End If
                Call Novo(2)
                If txt_Veiculo.Enabled = True Then
                    txt_Veiculo.Focus()
                End If
                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and writes the header. It leaves without effect when btn_Salvar is disabled, so
    ''' callers such as Relatorio and txt_OBS_KeyDown check lbl_Cod afterwards to see whether the
    ''' save happened. On success it reloads through Localizar, which also writes the change log.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The vehicle is the only check made here. Errors on other fields come from their
            ' Validating handlers, which set or clear the shared ErrorProvider.
            If IsNumeric(txt_Veiculo.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Código do Veículo é Obrigatório.")
            End If

            ' Any field still flagged on this form blocks the save and moves focus to the first
            ' flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' If the recordset is closed, or open while the screen holds no code, it is reopened
            ' with a filter on code 0 so that AddNew starts from the table's columns. If it is
            ' open and a code exists, it keeps the row Localizar loaded, and the assignments below
            ' edit that row.
            With TbGrupo
                Dim Comando_Sql As String = ""
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Comando_Sql = "SELECT * FROM DBO.TBL_VEICULOS_HORAS_TRABALHADAS WHERE (CD_LANCAMENTO = 0)"
                    .Open(Comando_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_Sql = String.Empty
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    .Close()
                    Comando_Sql = "SELECT * FROM DBO.TBL_VEICULOS_HORAS_TRABALHADAS WHERE (CD_LANCAMENTO = 0)"
                    .Open(Comando_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_Sql = String.Empty
                End If

                ' Only a new row receives the creating user, filial and empresa. The updating
                ' user, vehicle, date, obra, notes and update time are written on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    !CD_USUARIO = Codigo_Usuario
                    !CD_FILIAL = Codigo_Filial
                    !CD_EMPRESA = Codigo_Empresa
                End If

                !CD_USUARIOAT = Codigo_Usuario
                !CD_VEICULO = txt_Veiculo.Text
                !DT_LANCAMENTO = txt_DtLancamento.Text

                ' Obra is optional: any text that is not numeric, including blank, is stored as
                ' NULL.
                If IsNumeric(txt_Obra.Text) = True Then
                    !CD_OBRA = txt_Obra.Text
                Else
                    !CD_OBRA = DBNull.Value
                End If

                ' Notes made only of spaces are stored as NULL, but non-blank notes are stored
                ' untrimmed.
                If Trim(txt_OBS.Text) <> "" Then
                    !DS_OBS = txt_OBS.Text
                Else
                    !DS_OBS = DBNull.Value
                End If

                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)

                ' Writes the new or edited row. If it raises, the handler below cancels the
                ' pending changes.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row, the code generated by the database is fetched after Update and put on
            ' screen, so the reload below can find the row.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = Busca_Identity("TBL_VEICULOS_HORAS_TRABALHADAS")
            End If

            ' Reloading fills the related descriptions from the view, switches to mode 4 and
            ' records the change log.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Erro As Exception
            ' State 1 is adStateOpen. The edit is cancelled only when the recordset is open and
            ' positioned on a row, so that CancelUpdate itself does not raise.
            If TbGrupo.State = 1 AndAlso Not TbGrupo.BOF AndAlso Not TbGrupo.EOF Then TbGrupo.CancelUpdate()
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado from the view
    ''' SEL_VEICULOS_HORAS_TRABALHADAS, which also supplies login, vehicle and obra descriptions.
    ''' Type_Cast runs first, as in Novo before a blank form, so any field skipped below as null
    ''' keeps what that call leaves.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Compared with Nothing, which for a numeric variable means zero, so code 0 also
            ' returns without loading.
            If Codigo_Pesquisado = Nothing Then    ' Se não tem Código a Pesquisar, Sai...
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbGrupo
                ' A record left open by an earlier load or save is closed before the new query.
                If .State = 1 Then .Close()

                Dim Comando_Sql As String = "SELECT * FROM DBO.SEL_VEICULOS_HORAS_TRABALHADAS WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(Comando_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The shared code is cleared at once, so a later call with no new code set returns
                ' at the check above.
                Codigo_Pesquisado = Nothing
                Comando_Sql = String.Empty

                ' Each field is copied only when it holds a usable value, so a NULL column never
                ' overwrites the control with an invalid value.
                If IsNumeric(!CD_LANCAMENTO) = True Then
                    lbl_Cod.Text = !CD_LANCAMENTO
                End If
                If IsNumeric(!CD_LANCAMENTO) = True Then
                    txt_Codigo.Text = !CD_LANCAMENTO
                End If
                If IsNumeric(!CD_VEICULO) = True Then
                    txt_Veiculo.Text = !CD_VEICULO
                End If
                If IsNumeric(!CD_OBRA) = True Then
                    txt_Obra.Text = !CD_OBRA
                End If
                If Not IsDBNull(!DS_OBS) Then
                    txt_OBS.Text = !DS_OBS
                End If
                If IsDate(!DT_LANCAMENTO) = True Then
                    txt_DtLancamento.Text = !DT_LANCAMENTO
                End If
                If IsDate(!DT_CADASTRO) Then
                    lbl_DtCadastro.Text = !DT_CADASTRO
                End If
                If IsDate(!DT_ATUALIZACAO) Then
                    lbl_DtAtualizacao.Text = !DT_ATUALIZACAO
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' These descriptions come from joins in the view, not from the header table that
                ' Gravar writes.
                If Not IsDBNull(!DS_LOGIN) Then
                    lbl_Usuario.Text = !DS_LOGIN
                End If
                If Not IsDBNull(!DS_LOGINAT) Then
                    lbl_UsuarioAt.Text = !DS_LOGINAT
                End If
                If Not IsDBNull(!DS_VEICULO) Then
                    lbl_Veiculo.Text = !DS_VEICULO
                End If
                If Not IsDBNull(!DS_OBRA) Then
                    lbl_Obra.Text = !DS_OBRA
                End If

                Call Formata_Campos()
            End With


            ' txt_DescCampo keeps the focused control's text. The Validating handlers compare
            ' against it and skip their database lookup when the text has not changed since the
            ' load.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Ends in view mode. This is where the change log for a save is written.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the Novo key and Load. It requires btn_Novo to be enabled and first
    ''' offers to save pending work. Comando 2 comes from Excluir and closes TbGrupo, because its
    ''' row was deleted. Every call ends with fields passed to Type_Cast and mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then           ' Se o Botão Novo foi Acionado
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' btn_Editar is off in both new and edit modes, so pressing Novo during either one
                ' asks whether to save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbGrupo.State = 1 Then TbGrupo.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets before the form is handed to Libera_Form.
    ''' </summary>
    Private Sub frm_Veiculos_Horas_Trabalhadas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbGrupo.State = 1 Then TbGrupo.Close()
            TbGrupo = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with edit right are asked about unsaved work, which is detected by btn_Editar
    ''' being off. Cancel keeps the form open, Yes saves, and No clears the error marks. Afterwards,
    ''' the close is cancelled while any ErrorProvider mark remains. For example, answering Yes with
    ''' no vehicle makes Gravar flag txt_Veiculo, and the form stays open.
    ''' </summary>
    Private Sub frm_Veiculos_Horas_Trabalhadas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbOKCancel + vbAbortRetryIgnore + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys held in the shared Cd_* codes. Toolbar clicks
    ''' arrive here through SendKeys as well. Each action fires only without Shift, and e.Handled is
    ''' left False on every branch.
    ''' </summary>
    Private Sub frm_Veiculos_Horas_Trabalhadas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Veiculo.Enabled = True Then
                    txt_Veiculo.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before searching, a user editing a record that Verifica_Localizar accepts is
                ' offered a save. Declining clears the error marks. Marks still present afterwards
                ' stop the search.
                If TbPermissoes!X_Alterar = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_VEICULOS_HORAS_TRABALHADAS", "CD_LANCAMENTO") = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome tells the search form which form called it. Localizar then loads the
                ' code left in Codigo_Pesquisado and returns without change when it is zero.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqVeiculos_Horas_Trabalhadas, "frm_Veiculos_Horas_Trabalhadas")
                Call Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the vehicle field before Cancelar reloads or clears the form.
                If txt_Veiculo.Enabled = True Then
                    txt_Veiculo.Focus()
                End If
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_VEICULOS_HORAS_TRABALHADAS", "SEL_VEICULOS_HORAS_TRABALHADAS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Veiculos_Horas_Trabalhadas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions are loaded first because Novo(0) calls Controla_Botoes, which
    ''' reads TbPermissoes. TbGrupo gets its connection and client cursor here once, before any Open
    ''' in Gravar or Localizar.
    ''' </summary>
    Private Sub frm_Veiculos_Horas_Trabalhadas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbGrupo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Ds_Config_Filial As New DataSet
            Ds_Config_Filial = Get_Configuracoes_Filial()
            If (Ds_Config_Filial.Tables.Count > 0) Then
                If Ds_Config_Filial.Tables(0).Rows.Count > 0 Then
                    ' Only the first configuration row is used. Its text value is converted to the
                    ' Integer field.
                    Nr_Regime_Apuracao_Custo = Ds_Config_Filial.Tables(0).Rows(0)("NR_REGIME_APURACAO_CUSTOS").ToString()

                End If
            End If
            ' Opens the form on a blank new record.
            Call Novo(0)

            ' Regime 0 or 2 turns off the cost breakdown. btn_Detalhamento_Itens_Click also checks
            ' this button before opening costs.
            If (Nr_Regime_Apuracao_Custo = 0) Or (Nr_Regime_Apuracao_Custo = 2) Then
                btn_Custos.Enabled = False
            End If


        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the Novo key named by Busca_Descricao_Tecla, so a click and the shortcut share
            ' the same path through KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            ' Routed through KeyDown to Alterar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            ' Routed through KeyDown to Excluir.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only for the search button. The shortcut key path in KeyDown does
            ' not set it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Routed through KeyDown to Relatorio.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            ' Routed through KeyDown to Gravar(0).
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            ' Routed through KeyDown, which moves focus to the vehicle field and calls Cancelar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Routed through KeyDown to Informacao_Tabelas for the table and its view.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            ' Routed through KeyDown to Me.Close, which raises FormClosing and its save prompt.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another form opened this one with frm_Nome set to "CHAMOU_CADASTRO" and left a positive
    ''' code in Codigo_Pesquisado, that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Veiculos_Horas_Trabalhadas_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history is shown only for a saved record. frm_Nome tells the log form which
        ' form called it.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")

        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ' ComFocus and SemFocus wrap each field's focus. This one passes only a hint text, unlike
        ' the lookup fields, which also pass 1.
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.")
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is passed by its code through Numeros and replaced with the
        ' character that Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo)
    End Sub

    ''' <summary>
    ''' txt_Codigo is a search box only. A numeric code that exists loads that record. A numeric
    ''' code that does not exist is rejected with a message and the form is reset to a new record.
    ''' Non-numeric text is ignored.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) = True Then
                Dim TbLocal As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Comando_Sql As String
                With TbLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Comando_Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_VEICULOS_HORAS_TRABALHADAS WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbLocal, Comando_Sql)
                    Comando_Sql = String.Empty

                    ' With a client-side cursor, RecordCount gives the real row count, so 0
                    ' reliably means not found.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = TbLocal!CD_LANCAMENTO
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                        If txt_Veiculo.Enabled = True Then
                            txt_Veiculo.Focus()
                        End If
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                TbLocal = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Called after each load and mode change. It only updates the status bar.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the hours detail for a saved record. Afterwards, when costs are enabled for the filial
    ''' and at least one item row exists, it opens the cost breakdown as well.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Veiculos_Horas_Trabalhadas_Itens, 1)
            If btn_Custos.Enabled = True Then
                frm_Chamou = Me.Name
                If Verifica_Itens(lbl_Cod.Text) = True Then
                    Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                End If
            End If
        End If

    End Sub

    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        ' The extra argument 1 is passed only for the obra and vehicle fields, which both have a
        ' search button.
        Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra)
    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            ' The field search key opens the obra search, the same as clicking btn_Obra.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Obra_Click(sender, e)
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric obra code must exist in TBL_OBRAS. If it does, its description is shown. If not,
    ''' the field is flagged and e.Cancel keeps focus there. Blank or non-numeric text clears the
    ''' description and the mark, because obra is optional.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Try
            If txt_Obra.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Obra.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim Comando_Sql As String
                Dim TbLocal As New ADODB.Recordset
                With TbLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Comando_Sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text
                    ' The query is retried as long as Get_DeadLock returns True for the error. Any
                    ' other outcome leaves the loop.
                    Do While True
                        Try
                            .Open(Comando_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            Exit Do

                        Catch Erro As Exception
                            If Get_DeadLock(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Erro.Message & vbCrLf & "Comando: " & Comando_Sql) = False Then
                                Exit Do
                            End If

                        End Try
                    Loop
                    Comando_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código")
                        e.Cancel = True
                    Else
                        lbl_Obra.Text = !DS_OBRA
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "")
                    End If
                    .Close()
                End With
                TbLocal = Nothing

            Else
                ' Clearing the mark here lets Gravar store a NULL obra.
                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "")
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try
            ' The search form receives this form's name with the suffix _Obras, while the vehicle
            ' search receives the name alone.
            frm_Nome = Me.Name & "_Obras"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras")

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Veiculo_GotFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.GotFocus
        Call ComFocus(Me, txt_Veiculo, "Código do Veículo.", 1)
    End Sub

    Private Sub txt_Veiculo_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.LostFocus
        Call SemFocus(Me, txt_Veiculo)
    End Sub

    Private Sub txt_Veiculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Veiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            ' The field search key opens the vehicle search, the same as clicking btn_Veiculo.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Veiculo_Click(sender, e)
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as obra, against TBL_ENTIDADES_VEICULOS. A blank or non-numeric entry clears the
    ''' mark here, but Gravar still rejects a missing vehicle.
    ''' </summary>
    Private Sub txt_Veiculo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            If txt_Veiculo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Veiculo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()

                Dim Comando_Sql As String
                Dim TbLocal As New ADODB.Recordset
                With TbLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Comando_Sql = "SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = " & txt_Veiculo.Text
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbLocal, Comando_Sql)
                    Comando_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código")
                        e.Cancel = True
                    Else
                        lbl_Veiculo.Text = !DS_VEICULO
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "")
                    End If
                    .Close()
                End With
                TbLocal = Nothing

            Else
                lbl_Veiculo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "")
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Veiculo_Click(sender As Object, e As EventArgs) Handles btn_Veiculo.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome tells the vehicle search form which form called it.
            Call Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos")

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.")
    End Sub

    ''' <summary>
    ''' Enter in the notes field ends the entry: the key is suppressed and the record is saved as in
    ''' Relatorio. If saving leaves lbl_Cod without a code, it stops there. Otherwise focus moves
    ''' on, and once btn_Salvar is off, meaning the form is back in view mode, the user is asked
    ''' whether to enter the hours detail.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                If IsNumeric(lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(lbl_Cod.Text) = False Then
                        Exit Sub
                    End If
                ElseIf TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
                    SendKeys.Send("{TAB }")
                End If
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar as Horas?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        Call btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS)
    End Sub

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        ' Shows the hint for the launch date field.
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.")
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' Date digits pass through the same Numeros filter as the code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date is flagged without cancelling, so focus can leave but Gravar will refuse to
    ''' save. A non-empty date that Format_Data rejects keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            If txt_DtLancamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.")
                Exit Sub
            End If

            If Trim(txt_DtLancamento.Text) <> "" Then
                If Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The cost breakdown needs a saved record with at least one item row. Otherwise a message is
    ''' shown and nothing opens.
    ''' </summary>
    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        If IsNumeric(lbl_Cod.Text) = True Then
            If Verifica_Itens(lbl_Cod.Text) = False Then
                MsgBox("Lançamento Não Possui Itens no Detalhamento!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when TBL_VEICULOS_HORAS_TRABALHADAS_ITENS has any row for the given code, and
    ''' False when it has none or the query fails. Exit Try leaves after the True result, skipping
    ''' the False assignment below.
    ''' </summary>
    Private Function Verifica_Itens(Cd_Lancamento As String) As Boolean
        Try
            Dim TbLocal As New ADODB.Recordset
            Dim Comando_Sql As String = String.Empty
            With TbLocal
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Comando_Sql = "SELECT * FROM dbo.TBL_VEICULOS_HORAS_TRABALHADAS_ITENS WHERE CD_LANCAMENTO = " & Cd_Lancamento
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbLocal, Comando_Sql)
                Comando_Sql = String.Empty
                If .RecordCount > 0 Then
                    .Close()
                    TbLocal = Nothing
                    Verifica_Itens = True
                    Exit Try
                End If
                .Close()
                TbLocal = Nothing
                Verifica_Itens = False
            End With

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            Verifica_Itens = False
        End Try
    End Function
End Class
