' Maintains the service-order status records kept in TBL_STATUS_ORDEM_SERVICO: it loads one record
' by code, lets the user create, edit, delete, print and search, and saves each combo choice as a
' flag column. Toolbar clicks send the matching shortcut key with SendKeys, so every action passes
' through the KeyDown dispatcher, which calls Novo, Gravar, Localizar, Alterar, Excluir, Cancelar
' or Relatorio. The shared state is the TbStatusOS recordset, the TbPermissoes rights row, two
' screen snapshots used for the change log, and the global Codigo_Pesquisado that Localizar reads
' and then clears. The enabled state of the buttons doubles as the form's mode: with btn_Editar
' disabled a record is being entered or edited, and Novo, Relatorio, search and closing then offer
' to save first. Load must fill TbPermissoes and bind TbStatusOS to the connection before any
' other method runs, because all of them read or open these two recordsets.
Imports ADODB

Public Class frm_Status_Ordem_Servico

    ''' <summary>
    ''' Holds the record being shown; Localizar reopens it on SEL_STATUS_ORDEM_SERVICO for one
    ''' CD_STATUS, Gravar writes through it or opens an empty table query to add a row, and Novo(2)
    ''' and FormClosed close it.
    ''' </summary>
    Private TbStatusOS As New ADODB.Recordset
    ''' <summary>
    ''' Filled once in Load; its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields gate the buttons, and all
    ''' three being False makes the form read-only.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshots for the change log; Controla_Botoes(1) shrinks both to one element, and the
    ''' log is written only when the earlier snapshot has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Reads this form's rights for the current user from the permissions view, filtered by form
    ''' name and user code, and marks the caption read-only when inclusion, deletion and change are
    ''' all denied.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the ADO client-side cursor location, the same value Load sets on TbStatusOS
                ' through the named enum.
                .CursorLocation = 3
                Dim sSQL As String
                sSQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, sSQL)
                sSQL = String.Empty
                If (.Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Binds the shared menu image list to the toolbar; indexes 0 to 9 and 96 are read, so the list
    ''' needs at least 97 images or the indexer throws and Trata_Erros reports it.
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

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 starts a new record, 3 enters editing, 4 follows a
    ''' save or a load; any other value only runs the read-only check and the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no include, delete or change right gets every editing button disabled
            ' whatever the mode, and Habilita_Campo is called with 2, the same argument used in
            ' the other read-only branches.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 ' Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            ' Without X_INCLUIR the blank record still shows, but with Salvar and
                            ' Excluir disabled nothing can be stored.
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting to one element makes the next mode-4 pass skip the log write,
                        ' since there is no earlier state of this record to compare with.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR this case changes nothing, so the buttons stay as mode 4
                    ' left them.
                    Case 3 ' Alterar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Mode 4 runs at the end of every Localizar, and Gravar always ends in
                    ' Localizar, so this is where each save is logged.
                    Case 4 ' Salvar
                        Habilita_Campo(2, Me)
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

                        'Gravação de log
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: a new record is saved, so Anterior has one element, no log is
                        ' written and Anterior takes the new snapshot; after an edit and a second
                        ' save, Anterior holds the earlier snapshot and both are passed to
                        ' Grava_Vetor_Dados_Tela under this record's code.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_STATUS_ORDEM_SERVICO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The snapshot just taken becomes the baseline that the next save is
                        ' compared against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current status only; a record without a numeric code is saved first because the
    ''' report filters on that code.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                ' If validation stopped Gravar or it failed, the code is still not numeric and no
                ' report is opened.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Example: with lbl_Cod "7" the filter becomes {SEL_STATUS_ORDEM_SERVICO.CD_STATUS} =
            ' 7.
            Ds_Formula_Relatorio = "{SEL_STATUS_ORDEM_SERVICO.CD_STATUS} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Status_Situacao_Ordem_Servico.lay", "RELAÇÃO DE STATUS CADASTRADOS.", "Relatório de Status Cadastrados", Nothing, "", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode; the btn_Editar check makes the keyboard path respect the same rule as the
    ''' button, which mode 4 enables only with X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Status.Enabled = True Then
                txt_Status.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database, dropping unsaved edits; an unsaved one is
    ''' reset to a blank new record.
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
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a saved record after confirmation, with No as the default button, or drops an
    ''' unsaved entry; both paths end in Novo(2), which closes TbStatusOS so the next save adds a
    ''' fresh row.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Região : " & txt_Status.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                Deleta_Dados("TBL_STATUS_ORDEM_SERVICO", "(CD_STATUS = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            Call Novo(2)
            If txt_Status.Enabled = True Then
                txt_Status.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, writes the screen to TbStatusOS and reloads the record; any failed check leaves
    ''' with Exit Sub before the database is touched.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a TAB so focus leaves the current control; the DoEvents below lets that
            ' keystroke be processed before the checks run.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A blank name only marks the error here; the ErrorProvider check further down is what
            ' stops the save.
            If Trim(txt_Status.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nome do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Index 1 is the value stored as X_FINALIZACAO = 1, and only one status row may have
            ' it.
            If cmb_Finalizacao.SelectedIndex = 1 Then
                ' Status code 1 may never be the finalization status.
                If lbl_Cod.Text = "1" Then
                    If cmb_Finalizacao.SelectedIndex = 1 Then
                        MsgBox("O Status 1 não pode ser Informado como Finalização.", vbCritical + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
                ' A new record is refused when any row already has the flag.
                If Not IsNumeric(lbl_Cod.Text) Then
                    If Busca_Count("TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1") > 0 Then
                        MsgBox("Já Existe uma de Finalização Cadastrado.", vbCritical + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                ElseIf Busca_Count("TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1") > 0 Then
                    If Not (Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "CD_STATUS",
                                               "TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1", String.Empty, String.Empty) = lbl_Cod.Text) Then
                        MsgBox("Já Existe uma Situação de Finalização Cadastrada.", vbCritical + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If

            ' True means at least one control still carries an error message, so the save stops
            ' and focus goes to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbStatusOS
                ' The recordset is closed for a new record after Novo(2) or on the first save; the
                ' CD_STATUS = 0 filter opens the table for writing before AddNew, with ADO cursor
                ' type 2 (dynamic) and lock type 2 (pessimistic).
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim sSQL As String = "SELECT * FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE (CD_STATUS = 0)"
                    .Open(sSQL, , 2, 2)
                    sSQL = String.Empty
                End If
                ' For a saved record the recordset is still on the row Localizar loaded, so the
                ' fields below overwrite that row; only a new row gets the creating user, while
                ' CD_USUARIOAT is set on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_STATUS").Value = txt_Status.Text
                ' A blank observation is stored as NULL rather than an empty string.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' Each combo's SelectedIndex is stored as is and Localizar writes it back into
                ' SelectedIndex, so the item order of every combo must match the stored numbers.
                .Fields("X_PERMITIR_GERAR_NF").Value = cmb_Permitir_Gerar_NF.SelectedIndex
                .Fields("X_PERMITIR_GERAR_CUPOM").Value = cmb_Permitir_Gerar_Cupom.SelectedIndex
                .Fields("X_EXIBIR_CONSULTA_ESTOQUE").Value = cmb_Exibir_Consulta_Estoque.SelectedIndex
                .Fields("X_PERMITE_SOLICITACAO_TRANSFERENCIA").Value = cmb_Solicitacao_Transferencia.SelectedIndex
                .Fields("X_VALIDA_LIMITE_CREDITO").Value = cmb_Validar_Limite_Credito.SelectedIndex
                .Fields("X_ALERTA_ESTOQUE").Value = cmb_Alerta_Estoque.SelectedIndex
                .Fields("X_FINALIZACAO").Value = cmb_Finalizacao.SelectedIndex
                .Fields("X_ANALISE_CREDITO").Value = cmb_Analise_Credito.SelectedIndex
                .Fields("X_PERMITIR_GERAR_ORCAMENTO").Value = cmb_Permitir_Gerar_Orcamento.SelectedIndex
                .Fields("X_PERMITIR_GERAR_PEDIDO").Value = cmb_Permitir_Gerar_Pedido.SelectedIndex
                .Fields("X_PERMITIR_GERAR_ORDEM_SERVICO").Value = cmb_Permitir_Gerar_OS.SelectedIndex
                .Fields("X_PERMITE_ALTERAR_DADOS").Value = cmb_Permite_Editar_Dados.SelectedIndex
                .Fields("X_PERMITIR_COPIA").Value = cmb_Permitir_Copia.SelectedIndex
                .Fields("X_PERMITIR_GERAR_CONTRATO").Value = cmbPermitirGerarContrato.SelectedIndex
                ' The update time comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("NR_TIPO_FATURAMENTO_NFCE").Value = cmb_FormaFaturamentoNFCe.SelectedIndex
                .Fields("X_UTILIZA_MONTAGEM_CARGA").Value = cmbUtilizarMontagemCarga.SelectedIndex
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row gets its code from Busca_Identity after Update; Localizar then reloads the
            ' record so values filled by the database, such as DT_CADASTRO and the login names,
            ' appear and mode 4 runs.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_STATUS_ORDEM_SERVICO")
            End If
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is adStateOpen; a pending change on a current row is cancelled so the
            ' recordset is not left mid-edit after the error.
            If TbStatusOS.State = 1 AndAlso Not TbStatusOS.BOF AndAlso Not TbStatusOS.EOF Then TbStatusOS.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the global Codigo_Pesquisado; 0 means nothing was chosen
    ''' and the screen is left as it is.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            ' The screen is passed through Type_Cast before being filled, so fields the record
            ' leaves NULL do not keep the previous record's text.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)
            With TbStatusOS
                Dim sSQL As String = ""
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' Example: Codigo_Pesquisado 5 gives WHERE (CD_STATUS = 5).
                sSQL = "SELECT * FROM DBO.SEL_STATUS_ORDEM_SERVICO WHERE (CD_STATUS = " & Codigo_Pesquisado & ")"
                .Open(sSQL, , 2, 2)
                ' Cleared at once so a later call without a new search does nothing.
                Codigo_Pesquisado = 0
                sSQL = String.Empty

                If IsNumeric(.Fields("CD_STATUS").Value) Then lbl_Cod.Text = .Fields("CD_STATUS").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then txt_Status.Text = .Fields("DS_STATUS").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' The flag columns are read without a NULL check; Convert.ToInt32 on DBNull
                ' throws, and a value outside a combo's item range also throws, both ending in the
                ' Catch.
                cmb_Finalizacao.SelectedIndex = Convert.ToInt32(.Fields("X_FINALIZACAO").Value)

                cmb_Permitir_Gerar_NF.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_GERAR_NF").Value)
                cmb_Permitir_Gerar_Cupom.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_GERAR_CUPOM").Value)
                cmb_Exibir_Consulta_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_CONSULTA_ESTOQUE").Value)
                cmb_Validar_Limite_Credito.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_LIMITE_CREDITO").Value)
                cmb_Alerta_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_ALERTA_ESTOQUE").Value)
                cmb_Solicitacao_Transferencia.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITE_SOLICITACAO_TRANSFERENCIA").Value)
                cmb_Analise_Credito.SelectedIndex = Convert.ToInt32(.Fields("X_ANALISE_CREDITO").Value)
                cmb_Permitir_Gerar_Orcamento.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_GERAR_ORCAMENTO").Value)
                cmb_Permitir_Gerar_Pedido.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_GERAR_PEDIDO").Value)
                cmb_Permitir_Gerar_OS.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_GERAR_ORDEM_SERVICO").Value)
                cmb_Permite_Editar_Dados.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITE_ALTERAR_DADOS").Value)
                cmb_Permitir_Copia.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_COPIA").Value)
                cmbPermitirGerarContrato.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_GERAR_CONTRATO").Value)
                cmb_FormaFaturamentoNFCe.SelectedIndex = Convert.ToInt32(TbStatusOS.Fields("NR_TIPO_FATURAMENTO_NFCE").Value)
                cmbUtilizarMontagemCarga.SelectedIndex = Convert.ToInt32(TbStatusOS.Fields("X_UTILIZA_MONTAGEM_CARGA").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' The focused control's text becomes the baseline that txt_Status_Validating compares
            ' with, so a loaded value is not revalidated until changed.
            If Not ActiveControl Is Nothing Then txt_DescCampo = ActiveControl.Text
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen to a blank new record; Comando 0 comes from the key and from Load and is
    ''' gated by btn_Novo, while 2 comes from Excluir and also closes TbStatusOS.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' btn_Editar disabled means entry or editing is under way, so the user is offered
                ' a save before the screen is cleared.
                If btn_Editar.Enabled = False Then
                    If (MsgBox("Salvar Registro?", vbQuestion + vbYesNo,
                               My.Application.Info.Title) = vbYes) Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                ' Closing makes Gravar reopen the empty table query, so the deleted record's row
                ' cannot be written again.
                If TbStatusOS.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbStatusOS.Close()
                End If
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both recordsets when the form is gone and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Status_Ordem_Servico_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            'tbstatus
            If TbStatusOS.State = ADODB.ObjectStateEnum.adStateOpen Then TbStatusOS.Close()
            TbStatusOS = Nothing
            'permissoes
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with change rights are checked; with btn_Editar disabled the user may cancel the
    ''' close, save, or discard the entry.
    ''' </summary>
    Private Sub frm_Status_Ordem_Servico_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbOKCancel + vbDefaultButton3 + vbAbortRetryIgnore, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the main MDI window is closing, this child is disposed after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Reached even when no editing was under way, so the form stays open while any
                ' error mark remains.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut codes Cd_*; each branch applies only with Shift up, and
    ''' the toolbar buttons reach these branches through SendKeys.
    ''' </summary>
    Private Sub frm_Status_Ordem_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Status.Enabled = True Then
                    txt_Status.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before a search, a record being edited by a user with change rights and accepted
                ' by Verifica_Localizar gets a save prompt with No as the default; declining
                ' clears the error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS", 0) = True Then
                            If (MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2,
                                       My.Application.Info.Title) = vbYes) Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' The search is abandoned while any error remains, so it cannot replace a record
                ' that failed validation.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' The search form reads frm_Nome to choose its list; Localizar then loads whatever
                ' code was left in Codigo_Pesquisado, and does nothing when it is 0.
                frm_Nome = Name & "_Status_Situacao_OS"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Ordem_Servico", False, False)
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
                ' Focus moves to the name before Cancelar, so it is there after the reload or
                ' reset.
                If txt_Status.Enabled = True Then
                    txt_Status.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_STATUS_ORDEM_SERVICO", "SEL_STATUS_ORDEM_SERVICO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Status_Ordem_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the rights must be loaded before any code reads TbPermissoes, and TbStatusOS
    ''' needs its connection and client cursor before Localizar or Gravar open it.
    ''' </summary>
    Private Sub frm_Status_Ordem_Servico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            TbStatusOS.ActiveConnection = ConexaoBd.CnBanco
            TbStatusOS.CursorLocation = CursorLocationEnum.adUseClient
            ' The form always opens as a blank new record; Shown may then load a record passed in
            ' by another screen.
            Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Status.GotFocus
        ComFocus(Me, txt_Status, "Nome do Status.", 0)
    End Sub

    Private Sub txt_Status_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Status.LostFocus
        SemFocus(Me, txt_Status, 1)
    End Sub

    Private Sub txt_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating
        Try
            ' Unchanged text, compared with the baseline set on load, skips validation so a stored
            ' value is not flagged again.
            If txt_Status.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Status.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "O Nome do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears the error mark set for a blank name.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its shortcut key instead of calling the method, so KeyDown applies
    ''' the same permission and mode checks to mouse and keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search is opened.
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_TextChanged(sender As Object, e As EventArgs) Handles txt_Status.TextChanged

    End Sub

    ''' <summary>
    ''' When another screen opened this form with frm_Nome "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record replaces the blank one Load created.
    ''' </summary>
    Private Sub frm_Status_Ordem_Servico_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
            Exit Sub
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history exists only for saved records, so nothing opens until the code is
        ' numeric; frm_Nome tells the log search which form's history to show.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
