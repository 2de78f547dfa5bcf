''' <summary>
''' Maintains the rows of TBL_ENTIDADES_CLASSIFICACAO through ADODB recordsets: one description,
''' free-text notes and several combo settings per record. Every action runs through the KeyDown
''' dispatcher, and the toolbar buttons reach it by sending their shortcut key with SendKeys. A
''' numeric lbl_Cod marks a saved record and a non-numeric one marks a new, unsaved entry. Localizar
''' loads the code left in the shared Codigo_Pesquisado and ends in view mode. Gravar writes through
''' TblTipos and then reloads through Localizar. Controla_Botoes sets new (1), edit (3) or view (4)
''' mode from the flags in TbPermissoes, which Load must fill before anything else reads them.
''' </summary>
Public Class frm_Entidades_Classificacao
    ''' <summary>
    ''' Holds the record being shown or edited; Load gives it the connection and a client cursor, so
    ''' the Open calls in Gravar and Localizar pass no connection of their own.
    ''' </summary>
    Private TblTipos As New ADODB.Recordset
    ''' <summary>
    ''' Permission row with the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, filled at Load and read by
    ''' Controla_Botoes, Relatorio, FormClosing and KeyDown; those reads assume it is open on a
    ''' current row.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values taken each time view mode is entered; it is compared with the
    ''' previous snapshot to record the change history.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot; while it still has its initial single element (Length 1) there is nothing
    ''' to compare against, so no history is written.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens this form's permission row for the current user and adds a read-only suffix to the
    ''' title when the user can neither include, delete nor alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                ' Connection and client cursor must be set before Abrir_RecordSet opens the query.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim Str As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Str)
            Str = ""
            ' All three flags must be False for read-only; any single True flag leaves the title
            ' unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text &= " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Assigns toolbar icons by fixed position in the main form's shared image list; the history
    ''' button uses position 96, so the list needs at least 97 images, or the out-of-range error
    ''' goes to Trata_Erros.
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
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a new entry, 3 enables editing and 4 returns to view mode; any other
    ''' value only updates the status bar. A read-only user always gets disabled fields and no
    ''' Novo/Salvar/Editar/Excluir, whatever the Comando.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me) : btn_Novo.Enabled = False : btn_Salvar.Enabled = False : btn_Editar.Enabled = False : btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In new mode Excluir is enabled as well, because Excluir on an unsaved
                        ' entry (non-numeric lbl_Cod) acts as "cancel this entry".
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me) : btn_Salvar.Enabled = True : btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me) : btn_Salvar.Enabled = False : btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots means the first view after this new record is
                        ' saved only takes a baseline and logs no changes.
                        ReDim Vetor_Dados_Atual(0) : ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False : btn_Editar.Enabled = False : btn_Cancelar.Enabled = True
                        ' The code box shows the value Busca_MaxItem returns only as a preview;
                        ' the real code is read back from the recordset after Update in Gravar.
                        Me.txt_Codigo.Text = Busca_MaxItem("CD_CLASSIFICACAO", "TBL_ENTIDADES_CLASSIFICACAO", "")
                        ' New entries default the NFC-e destination group combo to its second
                        ' item; the other combos keep whatever Type_Cast left.
                        cmb_Grupo_DestinatarioNFCe.SelectedIndex = 1

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without X_ALTERAR this case changes nothing, so the form stays in view
                        ' mode.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me) : btn_Salvar.Enabled = True : btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False : btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' Example: first load of a record gives Atual of n values while Anterior
                        ' still has Length 1, so nothing is logged and Anterior becomes Atual.
                        ' After an edit and save, Gravar reloads, a new Atual is taken and both
                        ' snapshots go to Grava_Vetor_Dados_Tela with the record code.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_CLASSIFICACAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An unsaved new entry is saved first, and the report is skipped if the save leaves lbl_Cod
    ''' non-numeric. For a saved record in edit mode (Editar disabled), the user is asked whether to
    ''' save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0) : If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Filters the report to the record on screen; for code 12 the formula becomes
            ' {SEL_ENTIDADES_CLASSIFICACAO.CD_CLASSIFICACAO} = 12.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_CLASSIFICACAO.CD_CLASSIFICACAO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Entidades_Classificacao.lay", "RELAÇÃO DE CLASSIFICAÇÕES CADASTRADAS.", "Relatório de Classificações Cadastradas", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' The shortcut key reaches this method whatever the button state, so the button's
            ' Enabled flag is the permission and mode gate.
            If Not btn_Editar.Enabled Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Classificacao.Enabled = True Then txt_Classificacao.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database, which discards unsaved edits; an
            ' unsaved entry is cleared and new mode restarts.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me) : Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete. Both
            ' branches end in Novo(2).
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Marca : " & txt_Classificacao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_ENTIDADES_CLASSIFICACAO", "(CD_CLASSIFICACAO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Novo(2) closes TblTipos, so the next save reopens the empty query instead of writing
            ' to the deleted row.
            Call Novo(2)
            If txt_Classificacao.Enabled = True Then txt_Classificacao.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts when lbl_Cod is non-numeric and otherwise updates the row Localizar left current in
    ''' TblTipos, then reloads the record so the screen and history snapshot match the database.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub
            ' Queues a Tab so focus leaves the current control; the DoEvents below lets that
            ' pending input and the control's Validating run before the ErrorProvider check.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Trim(txt_Classificacao.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Any control still carrying an ErrorProvider message blocks the save and gets focus
            ' back.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me) : Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TblTipos
                Dim Str As String = ""
                ' The query on code 0 is meant to return no rows and only supplies the column
                ' layout for AddNew. It runs when the recordset is closed, or when it is still
                ' open on another record but the screen holds a new entry.
                If .State = 0 Then
                    Str = "SELECT * FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE (CD_CLASSIFICACAO = 0)"
                    .Open(Str, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Str = ""
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    Str = "SELECT * FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE (CD_CLASSIFICACAO = 0)"
                    .Open(Str, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Str = ""
                End If
                ' CD_USUARIO is set only on insert; CD_USUARIOAT and the other fields below are
                ' written on every save.
                If Not IsNumeric(lbl_Cod.Text) Then .AddNew() : .Fields("CD_USUARIO").Value = Codigo_Usuario
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario : .Fields("DS_CLASSIFICACAO").Value = txt_Classificacao.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                ' Combos are stored as their SelectedIndex, and Localizar assigns the stored
                ' number straight back as the index, so the combo item order must stay in step
                ' with the stored values.
                .Fields("X_GRADE_TRIBUTARIA").Value = cmb_Fitlrar_Grade_Tributaria.SelectedIndex
                .Fields("X_CONTRIBUINTE").Value = cmb_Contribuinte_ICMS.SelectedIndex
                .Fields("NR_TIPO_CLASSFICACAO").Value = cmb_Tipo_Classificacao.SelectedIndex
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("X_GERA_GRUPO_DESTINATARIO_NFCE").Value = cmb_Grupo_DestinatarioNFCe.SelectedIndex
                .Fields("X_GERAR_GRUPO_DIFAL_NFE").Value = cmb_Grupo_Difal_NFe.SelectedIndex
                .Fields("X_CALCULAR_FCP").Value = cmbCalcularFcp.SelectedIndex
                .Fields("X_CALCULAR_FCP_ST").Value = cmbCalcularFcpSt.SelectedIndex
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' This method never sets CD_CLASSIFICACAO, so for a new row the code is read back from
            ' the recordset after Update.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = TblTipos.Fields("CD_CLASSIFICACAO").Value
            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading ends in Controla_Botoes(4), which refreshes labels and buttons and takes
            ' the history snapshot.
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cancels pending field changes only when the recordset is open (State 1) and on a
            ' row, so it is not left mid-edit for the next save.
            If TblTipos.State = 1 AndAlso Not TblTipos.BOF AndAlso Not TblTipos.EOF Then TblTipos.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when Codigo_Pesquisado is 0; otherwise it loads that code from the
    ''' SEL_ENTIDADES_CLASSIFICACAO view into the form and enters view mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TblTipos
                If .State = 1 Then .Close()
                Dim Str As String = "SELECT * FROM DBO.SEL_ENTIDADES_CLASSIFICACAO WHERE (CD_CLASSIFICACAO = " & Codigo_Pesquisado & ")"
                .Open(Str, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The shared code is reset right after the query, so a later call does not load
                ' the same record again unless a new code is set.
                Codigo_Pesquisado = 0
                Str = ""
                ' If the code matches no row, the recordset is at EOF, reading Fields raises an
                ' error and Trata_Erros handles it before the screen changes further.
                If IsNumeric(.Fields("CD_CLASSIFICACAO").Value) Then lbl_Cod.Text = .Fields("CD_CLASSIFICACAO").Value
                If IsNumeric(.Fields("CD_CLASSIFICACAO").Value) Then Me.txt_Codigo.Text = .Fields("CD_CLASSIFICACAO").Value
                If Not IsDBNull(.Fields("DS_CLASSIFICACAO").Value) Then txt_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' The combo fields are not checked for DBNull, so a null stored value makes
                ' Convert.ToInt32 fail and stops the load. Example: X_CONTRIBUINTE 2 selects the
                ' third item.
                Me.cmb_Tipo_Classificacao.SelectedIndex = .Fields("NR_TIPO_CLASSFICACAO").Value
                Me.cmb_Fitlrar_Grade_Tributaria.SelectedIndex = Convert.ToInt32(.Fields("X_GRADE_TRIBUTARIA").Value)
                Me.cmb_Contribuinte_ICMS.SelectedIndex = Convert.ToInt32(.Fields("X_CONTRIBUINTE").Value)
                Me.cmb_Grupo_DestinatarioNFCe.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_GRUPO_DESTINATARIO_NFCE").Value)
                Me.cmb_Grupo_Difal_NFe.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_GRUPO_DIFAL_NFE").Value)
                Me.cmbCalcularFcp.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULAR_FCP").Value)
                Me.cmbCalcularFcpSt.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULAR_FCP_ST").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' The login names come from the view, not the table, and fill the created-by and
                ' updated-by labels.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 comes from the user or Load and honours the Novo button and a save prompt; Comando
    ''' 2 comes from Excluir and also closes TblTipos.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                ElseIf Not btn_Editar.Enabled Then
                    ' If the save left validation errors, the method stops so the unsaved entry is
                    ' not cleared.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0) : If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                End If
            End If
            ' Closing makes Gravar's first branch reopen the empty query for the next insert.
            If Comando = 2 Then If TblTipos.State = 1 Then TblTipos.Close()
            Call Type_Cast(Me) : Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Classificacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Closes the recordsets only when open (State 1) before releasing them and the form.
            If TblTipos.State = 1 Then TblTipos.Close()
            TblTipos = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Classificacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with alter permission are prompted; a disabled Editar means the form is
            ' in edit or new mode with possibly unsaved data.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    ' AbortRetryIgnore (2) plus OkCancel (1) adds up to the YesNoCancel value 3,
                    ' which is why the answers checked are Yes, No and Cancel; DefaultButton3
                    ' makes Cancel the default.
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        Case MsgBoxResult.No : frm_Principal.ErrorProvider.Clear() : If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                    End Select
                End If
                ' Runs after Yes or No: a failed save, or any error left on a control, keeps the
                ' form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatcher for all actions; each shortcut acts only with Shift up, and toolbar clicks
    ''' arrive here as keystrokes.
    ''' </summary>
    Private Sub frm_Entidades_Classificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False : Call Novo(0) : If txt_Classificacao.Enabled = True Then txt_Classificacao.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False : Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' An unsaved, previously saved record gets a save prompt before searching;
                ' answering No clears the validation errors so they do not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES_CLASSIFICACAO", "CD_CLASSIFICACAO", 0) Then
                        If Not btn_Editar.Enabled Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' Sets the shared frm_Nome before the search form opens; Localizar then loads
                ' whatever code the search leaves in Codigo_Pesquisado and does nothing if it is
                ' 0.
                frm_Nome = Me.Name & "_Classificacao"
                Call Centra_Pesquisa(frm_PesqPadrao, Me.Name, False, False)
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False : Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False : Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False : Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                ' Focus is set before Cancelar, so the focus move and its validation happen before
                ' the record is reloaded or cleared.
                e.Handled = False : If txt_Classificacao.Enabled = True Then txt_Classificacao.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False : Call Informacao_Tabelas(Me, "TBL_ENTIDADES_CLASSIFICACAO", "SEL_ENTIDADES_CLASSIFICACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False : Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Classificacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Permissions load first because Novo below reaches Controla_Botoes, which reads
            ' TbPermissoes; TblTipos also gets its connection before Novo.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TblTipos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the Novo shortcut so mouse and keyboard share the same path through KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' frm_Chamou is set before the search shortcut is sent.
        Try : frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Classificacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When another form opened this one with frm_Nome "CHAMOU_CADASTRO" and a positive
            ' Codigo_Pesquisado, that record is loaded as soon as the form appears.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO" : If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        Call ComFocus(Me, txt_Classificacao, "Nome da Marca.", 0)
    End Sub
    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub
    Private Sub txt_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' Letras filters or converts each typed character before the box accepts it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Classificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            ' Validation is skipped while the text equals the shared txt_DescCampo value.
            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Classificacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "O Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears the error mark, so Verifica_ErrorProvider no longer
                ' blocks saving.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a saved record.
        If IsNumeric(lbl_Cod.Text) Then frm_Nome = Me.Name : Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character goes through Numeros by its character code, and the result becomes
        ' the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' A typed code that exists loads that record; a code that does not exist shows a message,
    ''' clears the box and starts a new entry. Non-numeric text does nothing.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim Tb As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim Str As String
                With Tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Str = "SELECT CD_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE (CD_CLASSIFICACAO = " & Me.txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Str)
                    Str = ""
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_CLASSIFICACAO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa." _
                               , MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Classificacao.Enabled = True Then txt_Classificacao.Focus()
                        Me.txt_Codigo.Text = ""
                        ' Novo(0) may first offer to save the entry being edited.
                        Call Novo(0)
                    End If
                    ' The lookup recordset is local and is closed after each check.
                    .Close()
                    Tb = Nothing
                End With
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
