' Edits the technical and commercial notes kept for one material, one row per material code in
' TBL_MATERIAIS_INFORMACOES_TECNICAS, read back through the SEL_MATERIAIS_INFORMACOES_TECNICAS
' view. Load reads permissions, binds the ADO recordsets to the shared connection and resets the
' screen. Shown then takes the material from frm_Materiais and calls Localizar when rows exist.
' Toolbar buttons only send shortcut keys, so every action runs through the KeyDown dispatcher.
' Gravar writes the row and then calls Localizar, which ends in Controla_Botoes(4), where screen
' snapshots are compared to log changes. The global Codigo_Pesquisado carries the code to look up
' and is zeroed once used.
Imports ADODB

Public Class frm_Materiais_Informacoes_Tecnicas

    ''' <summary>
    ''' TbInformacoes is the working recordset: Localizar opens it on the view for the current
    ''' material, and Gravar writes through it, first opening an empty result when it is closed.
    ''' Both recordsets are bound to the shared connection with a client cursor on Load and closed
    ''' on FormClosed.
    ''' </summary>
    Private TbInformacoes, TbInformacoes_Total As New Recordset
    ''' <summary>
    ''' Permission row for this form and user. Controla_Botoes, Relatorio and FormClosing read
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR from it, so it must be filled before any of them run.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' Screen snapshots for the change log. A one-element array, as ReDim (0) leaves it, marks that
    ''' no earlier snapshot exists, and Controla_Botoes(4) then skips logging.
    ''' </summary>
    Private Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Looks up this form's rights for the logged-in user. When insert, delete and alter are all
    ''' false, it tags the window title as read-only. Only the first returned row is read.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' Connection and client cursor are set here so the recordset is ready when
                ' Abrir_RecordSet opens it with the query below.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name &
                       "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' If no row matched, reading Fields at end of file raises an ADO error. That error
            ' lands in the Catch and leaves the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
            TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch Ex As Exception
            ' Every method in this form sends failures to Trata_Erros with the message and its own
            ' name, instead of letting the exception reach its caller.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed index, so the order
    ''' of that list must stay as these indexes expect.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            'Carrega imagens
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field editability and toolbar state for a mode: 1 is a new record, 3 is editing, and 4
    ''' follows a save, load or cancel. Any other value changes only the status text. btn_Editar
    ''' doubles as the mode flag. It is off in modes 1 and 3, and on in mode 4 only with alter
    ''' rights. Relatorio, Novo and FormClosing read it to tell whether unsaved input may be on
    ''' screen.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three rights gets a locked screen, whatever mode was asked
            ' for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
            TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1
                        'Novo Registro.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Delete stays on in new mode because Excluir, when there is no
                            ' numeric material code, turns into a prompt to abandon the new entry.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element stops the next mode-4 pass from
                        ' logging a diff against the previous material's values.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()

                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        'Alterar Registro. 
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
                        'Gravar Registro e Cancelar Alteração.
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

                        ' Takes a snapshot of the screen as it now stands. For example, Localizar
                        ' loads material 152 and this pass stores the first snapshot. The user
                        ' then edits and saves, and Gravar calls Localizar again. This pass then
                        ' finds an earlier snapshot holding more than one element, so both
                        ' snapshots go to Grava_Vetor_Dados_Tela, keyed by the material code.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_INFORMACOES_TECNICAS", ed_Material.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline that the next save is compared
                        ' against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the contract-data report for the current material. An unsaved entry must be saved
    ''' first, because the report filter needs a numeric material code.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(ed_Material.Text) = False Then
                ' Gravar flags the missing code through the error provider and stops, so the
                ' second check ends the report request.
                Call Gravar(0)
                If IsNumeric(ed_Material.Text) = False Then Exit Sub

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' btn_Editar being off means the screen is in new or edit mode and may hold
                ' unsaved input. If the user declines the prompt, the report prints what is
                ' stored, not what is on screen.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)

                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print-settings form is opened centred before the report is built.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared report filter limits rows to this material and must be set before
            ' Centra_Relatorio runs. For example, code 152 gives
            ' {SEL_MATERIAIS_INFORMACOES_TECNICAS.CD_MATERIAL} = 152.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_INFORMACOES_TECNICAS.CD_MATERIAL} = " & ed_Material.Text

            Call Centra_Relatorio("rel_Materiais_Informacoes_Contrato.lay", "DADOS PARA CONTRATO.",
                                       "Relatório de Informações para Emissão de Contrato", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enters edit mode. The btn_Editar check is the real gate, because the shortcut key reaches
    ''' this method even when the button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Discards on-screen changes. A saved material is reloaded from the database by handing its
    ''' code to Localizar through Codigo_Pesquisado. An unsaved entry is cleared and put back in new
    ''' mode.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(ed_Material.Text) = True Then
                Codigo_Pesquisado = ed_Material.Text
                Call Localizar()

            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For a saved material, deletes its stored rows after a confirmation whose default answer is
    ''' No. For an entry with no numeric code, it only asks whether to drop the entry. Either way,
    ''' Novo(2) then closes the working recordset and resets the screen.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(ed_Material.Text) = True Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter keeps the data.
                If MsgBox("Confirma Exclusão das Informações do Produto : " & ed_Material.Text & "?",
                      vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                ' Removes every row with this material code, in line with the one-row-per-code
                ' scheme that Gravar keeps.
                Call Deleta_Dados("TBL_MATERIAIS_INFORMACOES_TECNICAS", "(CD_MATERIAL = " & ed_Material.Text & ")")
            Else

                If MsgBox("Cancelar Cadastro?",
                      vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Passing 2 skips the save prompt in Novo and closes TbInformacoes. Its next use in
            ' Gravar therefore starts from an empty result instead of the deleted row.
            Call Novo(2)

            If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the screen, writes it into the material's row (inserting the row when none
    ''' exists), then reloads through Localizar. The reload makes the dates, user labels and
    ''' change-log snapshot match what was stored. Comando is not read here.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Tabbing out of the active field fires its LostFocus handler before validation. The
            ' DoEvents below lets the queued key be processed.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If IsNumeric(ed_Material.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Material,
                                   "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any mark left on this form's controls, whether set here or by field handlers, stops
            ' the save and moves focus to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbInformacoes
                ' When the recordset is closed, for example after a delete, it is opened on a
                ' query that returns no rows (CD_MATERIAL = 0) just to get the table's columns for
                ' AddNew. With no connection argument, Open relies on the ActiveConnection set on
                ' Load.
                If .State = 0 Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_MATERIAIS_INFORMACOES_TECNICAS WHERE (CD_MATERIAL = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    Sql = String.Empty

                End If

                ' Existence is checked with a count in the database, not in the recordset. With no
                ' row, AddNew starts one. With a row, the current record of TbInformacoes, which
                ' Localizar left positioned on this material, is edited in place.
                If Busca_Count("TBL_MATERIAIS_INFORMACOES_TECNICAS", "CD_MATERIAL = " & ed_Material.Text) <= 0 Then
                    .AddNew()
                    ' CD_USUARIO is set only on insert, so it keeps the creator. CD_USUARIOAT
                    ' below is overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                ' CD_MATERIAL is written on both paths. ed_Material is numeric at this point
                ' because validation passed.
                .Fields("CD_MATERIAL").Value = ed_Material.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' Each text box maps to one column, and blank or whitespace-only text is stored as
                ' NULL. For example, three spaces in Sensores save DS_SENSORES as NULL rather than
                ' spaces, and Localizar later leaves that box as Type_Cast set it.
                If Trim(txt_Caracteristicas.Text) <> "" Then
                    .Fields("DS_CARACTERISTICA").Value = txt_Caracteristicas.Text
                Else
                    .Fields("DS_CARACTERISTICA").Value = DBNull.Value
                End If

                If Trim(txt_Sensores.Text) <> "" Then
                    .Fields("DS_SENSORES").Value = txt_Sensores.Text
                Else
                    .Fields("DS_SENSORES").Value = DBNull.Value
                End If

                If Trim(txt_Regulagens.Text) <> "" Then
                    .Fields("DS_REGULAGEM").Value = txt_Regulagens.Text
                Else
                    .Fields("DS_REGULAGEM").Value = DBNull.Value
                End If

                If Trim(txt_Acionamento.Text) <> "" Then
                    .Fields("DS_ACIONAMENTO").Value = txt_Acionamento.Text
                Else
                    .Fields("DS_ACIONAMENTO").Value = DBNull.Value
                End If

                If Trim(txt_Producao.Text) <> "" Then
                    .Fields("DS_PRODUCAO").Value = txt_Producao.Text
                Else
                    .Fields("DS_PRODUCAO").Value = DBNull.Value
                End If

                If Trim(txt_Vantagens.Text) <> "" Then
                    .Fields("DS_VANTAGEM").Value = txt_Vantagens.Text
                Else
                    .Fields("DS_VANTAGEM").Value = DBNull.Value
                End If

                If Trim(txt_Funcionamento.Text) <> "" Then
                    .Fields("DS_FUNCIONAMENTO").Value = txt_Funcionamento.Text
                Else
                    .Fields("DS_FUNCIONAMENTO").Value = DBNull.Value
                End If

                If Trim(txt_Garantia.Text) <> "" Then
                    .Fields("DS_GARANTIA").Value = txt_Garantia.Text
                Else
                    .Fields("DS_GARANTIA").Value = DBNull.Value
                End If

                If Trim(txt_StartUP.Text) <> "" Then
                    .Fields("DS_STARTUP").Value = txt_StartUP.Text
                Else
                    .Fields("DS_STARTUP").Value = DBNull.Value
                End If

                If Trim(txt_Exclusoes.Text) <> "" Then
                    .Fields("DS_EXCLUSAO").Value = txt_Exclusoes.Text
                Else
                    .Fields("DS_EXCLUSAO").Value = DBNull.Value
                End If

                If Trim(txt_OBSFinanciamento.Text) <> "" Then
                    .Fields("OBS_FINAME").Value = txt_OBSFinanciamento.Text
                Else
                    .Fields("OBS_FINAME").Value = DBNull.Value
                End If

                If Trim(txt_OBSGeral.Text) <> "" Then
                    .Fields("DS_OBSERVACAO").Value = txt_OBSGeral.Text
                Else
                    .Fields("DS_OBSERVACAO").Value = DBNull.Value
                End If

                If Trim(txt_Pagamento.Text) <> "" Then
                    .Fields("DS_PERCENTUAL_TOTAL_PAGAMENTO").Value = txt_Pagamento.Text
                Else
                    .Fields("DS_PERCENTUAL_TOTAL_PAGAMENTO").Value = DBNull.Value
                End If

                ' The update time comes from the server clock, not the workstation's.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading through Localizar refreshes the labels and takes the post-save snapshot
            ' that Controla_Botoes(4) compares with the previous one.
            Codigo_Pesquisado = ed_Material.Text
            Call Localizar()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is adStateOpen. Cancelling drops the half-filled edit buffer, so a later
            ' save does not carry these values.
            If TbInformacoes.State = 1 Then TbInformacoes.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the material whose code is in the global Codigo_Pesquisado, fills the text boxes and
    ''' labels, then switches to mode 4. A zero code means there is nothing to look up, and the
    ''' screen is left untouched.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast runs before the copy because only non-NULL columns are written below.
            ' Boxes whose column is NULL keep whatever Type_Cast leaves in them.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbInformacoes

                ' ADO refuses Open on a recordset that is already open, so it is closed first.
                If .State = 1 Then .Close()

                Dim Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_INFORMACOES_TECNICAS WHERE (CD_MATERIAL = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Zeroing the global after use stops a later call from reloading a stale code.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                ' A client cursor makes RecordCount exact. When no row exists, the screen stays as
                ' Type_Cast left it, the mode becomes 4, and the header load is skipped.
                If .RecordCount <= 0 Then

                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)

                    Exit Sub

                End If

                If IsDBNull(.Fields("DS_CARACTERISTICA").Value) = False Then txt_Caracteristicas.Text = .Fields("DS_CARACTERISTICA").Value
                If IsDBNull(.Fields("DS_SENSORES").Value) = False Then txt_Sensores.Text = .Fields("DS_SENSORES").Value
                If IsDBNull(.Fields("DS_REGULAGEM").Value) = False Then txt_Regulagens.Text = .Fields("DS_REGULAGEM").Value
                If IsDBNull(.Fields("DS_ACIONAMENTO").Value) = False Then txt_Acionamento.Text = .Fields("DS_ACIONAMENTO").Value
                If IsDBNull(.Fields("DS_PRODUCAO").Value) = False Then txt_Producao.Text = .Fields("DS_PRODUCAO").Value
                If IsDBNull(.Fields("DS_VANTAGEM").Value) = False Then txt_Vantagens.Text = .Fields("DS_VANTAGEM").Value
                If IsDBNull(.Fields("DS_FUNCIONAMENTO").Value) = False Then txt_Funcionamento.Text = .Fields("DS_FUNCIONAMENTO").Value
                If IsDBNull(.Fields("DS_GARANTIA").Value) = False Then txt_Garantia.Text = .Fields("DS_GARANTIA").Value
                If IsDBNull(.Fields("DS_STARTUP").Value) = False Then txt_StartUP.Text = .Fields("DS_STARTUP").Value
                If IsDBNull(.Fields("DS_EXCLUSAO").Value) = False Then txt_Exclusoes.Text = .Fields("DS_EXCLUSAO").Value
                If IsDBNull(.Fields("OBS_FINAME").Value) = False Then txt_OBSFinanciamento.Text = .Fields("OBS_FINAME").Value
                If IsDBNull(.Fields("DS_OBSERVACAO").Value) = False Then txt_OBSGeral.Text = .Fields("DS_OBSERVACAO").Value
                If IsDBNull(.Fields("DS_PERCENTUAL_TOTAL_PAGAMENTO").Value) = False Then txt_Pagamento.Text = .Fields("DS_PERCENTUAL_TOTAL_PAGAMENTO").Value

                ' IsDate also rejects NULL, so a missing date leaves its label unchanged.
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Gravar stores only user codes. The view supplies the matching login names shown
                ' here.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            'Carrega dados do Material
            Call Carrega_Dados_Cabecalho()

            ' Mode 4 runs after every field and the header are filled, so its snapshot sees the
            ' loaded record.
            Call Controla_Botoes(4)
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the screen for a new entry. Comando 0 is a user request: it respects btn_Novo and
    ''' offers to save when the screen is in new or edit mode. Comando 2 comes from Excluir and
    ''' closes TbInformacoes first. Any other value goes straight to the reset.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)

                End If
            End If

            If Comando = 2 Then
                If TbInformacoes.State = 1 Then TbInformacoes.Close()
            End If

            Call Type_Cast(Me)

            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the material code and name from the default instance of frm_Materiais, so the material
    ''' chosen there drives this screen. ed_Material then feeds every query, the delete filter and
    ''' the report.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            'Dados do Material
            ed_Material.Text = frm_Materiais.txt_Codigo.Text
            lbl_Material.Text = frm_Materiais.txt_Material.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the status text and yields once to the message loop. It is called from new mode,
    ''' Gravar and Shown.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes each open recordset (State 1) and releases the references before passing the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Informacoes_Tecnicas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbInformacoes.State = 1 Then TbInformacoes.Close()
            TbInformacoes = Nothing

            If TbInformacoes_Total.State = 1 Then TbInformacoes_Total.Close()
            TbInformacoes_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Single dispatcher for every action. Both the shortcut keys and the toolbar buttons, which
    ''' send those same keys, arrive here. e.Shift = 0 limits each action to the key pressed without
    ''' Shift.
    ''' </summary>
    Private Sub frm_Materiais_Informacoes_Tecnicas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Handled stays False, so the key also continues to the focused control.
                e.Handled = False
                If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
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
                If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_INFORMACOES_TECNICAS", "SEL_MATERIAIS_INFORMACOES_TECNICAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enter is routed through Enter_Tab with this form.
    ''' </summary>
    Private Sub frm_Materiais_Informacoes_Tecnicas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses which material to show. When frm_Nome is CHAMOU_CADASTRO and a code is waiting,
    ''' Localizar loads it directly and the method returns, skipping the maximize below. Otherwise
    ''' the header is taken from frm_Materiais, and if that code already has rows they are loaded. A
    ''' code without rows stays in the new-entry state that Load left.
    ''' </summary>
    Private Sub frm_Materiais_Informacoes_Tecnicas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            'Carrega dados do Material
            Call Carrega_Dados_Cabecalho()
            Call Formata_Campos()

            ' AndAlso keeps a non-numeric code out of the count query.
            If IsNumeric(ed_Material.Text) AndAlso Busca_Count("TBL_MATERIAIS_INFORMACOES_TECNICAS", "CD_MATERIAL = " & ed_Material.Text) > 0 Then
                Codigo_Pesquisado = ed_Material.Text
                Call Localizar()
            End If

            WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. Permissions come first because Novo(0) below reaches Controla_Botoes,
    ''' which reads TbPermissoes fields. Both recordsets are bound to the connection before any
    ''' Open.
    ''' </summary>
    Private Sub frm_Materiais_Informacoes_Tecnicas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            'Carrega configurações das Informações do Frm
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'Atribui Conexãoes na Tabela e ADO local
            With TbInformacoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives Localizar an exact RecordCount.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbInformacoes_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Inicia Operações do Form.
            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only users with alter rights are asked about unsaved work, which btn_Editar being off
    ''' signals. Cancel keeps the form open, Yes runs Gravar, and No clears validation marks. After
    ''' the prompt, any mark still on the provider, such as one from a save that failed validation,
    ''' cancels the close.
    ''' </summary>
    Private Sub frm_Materiais_Informacoes_Tecnicas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)

                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed here directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select

                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Toolbar buttons act by sending their shortcut key, named by Busca_Descricao_Tecla.
            ' The KeyDown dispatcher then runs the action and its enabled-state checks, just as it
            ' does for the keyboard.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each memo box shows its hint through ComFocus on entry and calls SemFocus on exit. These
    ''' handlers also fire when Gravar tabs away from the active box.
    ''' </summary>
    Private Sub txt_Caracteristicas_GotFocus(sender As Object, e As EventArgs) Handles txt_Caracteristicas.GotFocus
        Call ComFocus(Me, txt_Caracteristicas, "Especificações de Características.", 0)
    End Sub

    Private Sub txt_Caracteristicas_LostFocus(sender As Object, e As EventArgs) Handles txt_Caracteristicas.LostFocus
        Call SemFocus(Me, txt_Caracteristicas, 1)
    End Sub

    Private Sub txt_Sensores_GotFocus(sender As Object, e As EventArgs) Handles txt_Sensores.GotFocus
        Call ComFocus(Me, txt_Sensores, "Especificações de Sensores.", 0)
    End Sub

    Private Sub txt_Sensores_LostFocus(sender As Object, e As EventArgs) Handles txt_Sensores.LostFocus
        Call SemFocus(Me, txt_Sensores, 1)
    End Sub

    Private Sub txt_Regulagens_GotFocus(sender As Object, e As EventArgs) Handles txt_Regulagens.GotFocus
        Call ComFocus(Me, txt_Regulagens, "Especificações das Regulagens.", 0)
    End Sub

    Private Sub txt_Regulagens_LostFocus(sender As Object, e As EventArgs) Handles txt_Regulagens.LostFocus
        Call SemFocus(Me, txt_Regulagens, 1)
    End Sub

    Private Sub txt_Acionamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Acionamento.GotFocus
        Call ComFocus(Me, txt_Acionamento, "Especificações do Acionamento.", 0)
    End Sub

    Private Sub txt_Acionamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Acionamento.LostFocus
        Call SemFocus(Me, txt_Acionamento, 1)
    End Sub

    Private Sub txt_Producao_GotFocus(sender As Object, e As EventArgs) Handles txt_Producao.GotFocus
        Call ComFocus(Me, txt_Producao, "Especificações da Produção.", 0)
    End Sub

    Private Sub txt_Producao_LostFocus(sender As Object, e As EventArgs) Handles txt_Producao.LostFocus
        Call SemFocus(Me, txt_Producao, 1)
    End Sub

    Private Sub txt_Vantagens_GotFocus(sender As Object, e As EventArgs) Handles txt_Vantagens.GotFocus
        Call ComFocus(Me, txt_Vantagens, "Especificações das Vantagens.", 0)
    End Sub

    Private Sub txt_Vantagens_LostFocus(sender As Object, e As EventArgs) Handles txt_Vantagens.LostFocus
        Call SemFocus(Me, txt_Vantagens, 1)
    End Sub

    Private Sub txt_Funcionamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Funcionamento.GotFocus
        Call ComFocus(Me, txt_Funcionamento, "Especificações do Funcionamento.", 0)
    End Sub

    Private Sub txt_Funcionamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Funcionamento.LostFocus
        Call SemFocus(Me, txt_Funcionamento, 1)
    End Sub

    Private Sub txt_Garantia_GotFocus(sender As Object, e As EventArgs) Handles txt_Garantia.GotFocus
        Call ComFocus(Me, txt_Garantia, "Especificações da Garantia.", 0)
    End Sub

    Private Sub txt_Garantia_LostFocus(sender As Object, e As EventArgs) Handles txt_Garantia.LostFocus
        Call SemFocus(Me, txt_Garantia, 1)
    End Sub

    Private Sub txt_StartUP_GotFocus(sender As Object, e As EventArgs) Handles txt_StartUP.GotFocus
        Call ComFocus(Me, txt_StartUP, "Especificações do Start-UP.", 0)
    End Sub

    Private Sub txt_StartUP_LostFocus(sender As Object, e As EventArgs) Handles txt_StartUP.LostFocus
        Call SemFocus(Me, txt_StartUP, 1)
    End Sub

    Private Sub txt_Exclusoes_GotFocus(sender As Object, e As EventArgs) Handles txt_Exclusoes.GotFocus
        Call ComFocus(Me, txt_Exclusoes, "Especificações das Exclusões.", 0)
    End Sub

    Private Sub txt_Exclusoes_LostFocus(sender As Object, e As EventArgs) Handles txt_Exclusoes.LostFocus
        Call SemFocus(Me, txt_Exclusoes, 1)
    End Sub

    Private Sub txt_OBSFinanciamento_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSFinanciamento.GotFocus
        Call ComFocus(Me, txt_OBSFinanciamento, "Observações Financiamento.", 0)
    End Sub

    Private Sub txt_OBSFinanciamento_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSFinanciamento.LostFocus
        Call SemFocus(Me, txt_OBSFinanciamento, 1)
    End Sub

    Private Sub txt_Pagamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Pagamento.GotFocus
        Call ComFocus(Me, txt_Pagamento, "Condições de Pagamento.", 0)
    End Sub

    Private Sub txt_Pagamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Pagamento.LostFocus
        Call SemFocus(Me, txt_Pagamento, 1)
    End Sub

    Private Sub txt_OBSGeral_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSGeral.GotFocus
        Call ComFocus(Me, txt_OBSGeral, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBSGeral_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSGeral.LostFocus
        Call SemFocus(Me, txt_OBSGeral, 1)
    End Sub

    ''' <summary>
    ''' Puts the caret into the text box of the clicked tab. Matching is on the tab caption, so a
    ''' tab renamed without changing its Case here loses this focus handling.
    ''' </summary>
    Private Sub tab_Informacoes_Click(sender As Object, e As EventArgs) Handles tab_Informacoes.Click
        Dim GuiaPagina As String = tab_Informacoes.SelectedTab.Text

        Select Case GuiaPagina
            Case "Características"
                If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()

            Case "Sensores"
                If txt_Sensores.Enabled = True Then txt_Sensores.Focus()

            Case "Regulagens"
                If txt_Regulagens.Enabled = True Then txt_Regulagens.Focus()

            Case "Acionamento"
                If txt_Acionamento.Enabled = True Then txt_Acionamento.Focus()

            Case "Produção"
                If txt_Producao.Enabled = True Then txt_Producao.Focus()

            Case "Vantagens"
                If txt_Vantagens.Enabled = True Then txt_Vantagens.Focus()

            Case "Funcionamento"
                If txt_Funcionamento.Enabled = True Then txt_Funcionamento.Focus()

            Case "Garantia"
                If txt_Garantia.Enabled = True Then txt_Garantia.Focus()

            Case "Start-UP"
                If txt_StartUP.Enabled = True Then txt_StartUP.Focus()

            Case "Exclusões"
                If txt_Exclusoes.Enabled = True Then txt_Exclusoes.Focus()

            Case "Observações Financiamento"
                If txt_OBSFinanciamento.Enabled = True Then txt_OBSFinanciamento.Focus()

            Case "Pagamento / Preço Total"
                If txt_Pagamento.Enabled = True Then txt_Pagamento.Focus()

            Case "Observações Gerais"
                If txt_OBSGeral.Enabled = True Then txt_OBSGeral.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Opens the change-history search only for a material with a numeric code. frm_Nome is set to
    ''' this form's name as the shared caller marker, the same global that Shown checks.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(ed_Material.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

End Class
