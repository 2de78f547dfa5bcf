''' <summary>
''' Maintains one record of TBL_MATERIAIS_TRANSFERENCIA (code, name, notes, audit users and dates)
''' with new, edit, save, delete, search, print and cancel actions. Every toolbar button sends its
''' shortcut key through SendKeys, so buttons and keyboard shortcuts both reach the KeyDown handler,
''' which dispatches to Novo, Gravar, Localizar, Relatorio, Alterar, Excluir and Cancelar. Load must
''' fill TbPermissoes and give TbMarca its connection before Novo(0) runs, because button control
''' reads the permission flags and both Gravar and Localizar open TbMarca. Records are loaded by
''' placing a code in the global Codigo_Pesquisado and calling Localizar, which clears it and
''' switches to view mode. A disabled btn_Editar marks a record being typed or edited, and the save
''' prompts in Novo, Relatorio, search and FormClosing test it.
''' </summary>
Public Class frm_Materiais_Transferencia_Estoque
    ''' <summary>
    ''' Shared by Gravar and Localizar. Localizar closes it and reopens it on the single row being
    ''' shown. Gravar writes through it when it is already open, or first opens an empty query when
    ''' it is closed. Novo(2) closes it so that the next save starts from the empty query.
    ''' </summary>
    Private TbMarca As ADODB.Recordset = New ADODB.Recordset 'Recordset com Tabela de Marca
    ''' <summary>
    ''' Holds this user's permission row for the form, loaded in Load. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags are read by Controla_Botoes, Relatorio, KeyDown and FormClosing, so it must
    ''' hold a row before any of them runs.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset = New ADODB.Recordset 'Recordset com Permissões do Usuário
    ''' <summary>
    ''' Snapshot of the screen values taken each time a record is shown in view mode. A length of 1
    ''' (after ReDim to index 0) means no snapshot has been taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot from the previous view-mode load. It is compared with Vetor_Dados_Atual
    ''' only when it has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form name and the current user. If inclusion, deletion and
    ''' alteration are all false, it appends " - SOMENTE LEITURA" to the window title. Errors go to
    ''' Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        '*************************************************************************************
        'Função para saber se o usuário pode ou não acessar determinada opção.                
        '*************************************************************************************
        Try
            ' The status text is set before DoEvents so that the label repaints before the
            ' blocking query runs. The same pattern is used throughout the form.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            'Abre Tabela de Permissões de Acordo com Aplicativo e Tela que está Aberta
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The row is matched on Me.Name and Codigo_Usuario, so renaming the form changes which
            ' permission row is found.
            Dim SQl As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                                "(CD_CODUSUARIO = " & CStr(Codigo_Usuario) & ")"

            'Define Permissões
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQl)

            SQl = String.Empty
            ' The title is marked read-only only when all three flags are False. A single True
            ' flag, such as X_ALTERAR alone, leaves the title unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes the toolbar icons by position from frm_Principal.img_Menus: indices 0 to 9 for the
    ''' standard buttons and 96 for the change-history button. Reordering that image list changes
    ''' these icons.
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
    ''' The read-only case is checked before Comando. When the user has none of the three
    ''' permissions, the same lockdown applies whatever mode is requested. A Comando with no Case
    ''' branch changes nothing but the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        '*************************************************************************************
        'Funcao para ativar e desativar botoes de controle
        'Comando       : 
        ' 1            : Ativa Menu
        ' 3            : Ativa somente Salvar / Cancelar
        ' 4            : Ativa Novo / Editar / Excluir / Pesquisar
        '*************************************************************************************
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Controla Permissões para Usuário
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                ' This is the lockdown path. btn_Cancelar is not touched here, so it keeps
                ' whatever state it had before.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' This is the new-record mode. btn_Excluir is enabled together with btn_Salvar
                    ' because Excluir, with no numeric code on screen, acts as "cancel the entry".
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

                        ' Both snapshots are reset to length 1. The next view-mode load then only
                        ' records a baseline and does not log differences against the record that
                        ' was on screen before the new entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)


                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                    ' This is the edit mode. Without X_ALTERAR nothing changes, so the form stays
                    ' in view mode even though Alterar was called.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True
                        End If

                    ' This is the view mode, entered after each Localizar. btn_Editar is
                    ' re-enabled only with X_ALTERAR, which also ends the "editing" state that the
                    ' save prompts test.
                    Case 4

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes the screen values as they stand right after Localizar filled the
                        ' controls.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' For example, the first load after Novo finds Anterior at length 1, so
                        ' nothing is logged and Anterior takes the snapshot. After the user edits
                        ' and saves, Gravar calls Localizar again, Anterior now has more than one
                        ' element, and both arrays are passed with lbl_Cod.Text to
                        ' Grava_Vetor_Dados_Tela.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_TRANSFERENCIA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The snapshot just taken becomes the baseline for the next view-mode load
                        ' of this form.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved new record is saved first. If it still has no numeric code afterwards (the save
    ''' was blocked or failed validation), no report is produced. An existing record being edited
    ''' only gets an optional save prompt.
    ''' </summary>
    Private Sub Relatorio()

        '*************************************************************************************
        'Função que imprime dados cadastrados.
        'Usado na função Click_Button
        '*************************************************************************************
        Try
            If Not (IsNumeric(lbl_Cod.Text)) Then
                Call Gravar(0)
                If Not (IsNumeric(lbl_Cod.Text)) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Me.btn_Editar.Enabled = False Then
                ' btn_Editar being disabled while the user holds X_ALTERAR means the record is
                ' open for editing, so pending changes may be printed only after this prompt.
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter selects the row whose CD_MARCA equals the code on screen. It
            ' relies on the numeric check above, so a non-numeric code never reaches the formula.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_TRANSFERENCIA.CD_MARCA} = " & lbl_Cod.Text

            'Passa dados para impressão e centraliza
            Centra_Relatorio("rel_Materiais_Marca.lay", "RELAÇÃO DE MARCAS CADASTRADAS.", "Relatório de Marcas Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' btn_Editar.Enabled is checked because the keyboard shortcut reaches this method even when
    ''' the button is disabled. Excluir, Gravar and Novo(0) guard the same way.
    ''' </summary>
    Private Sub Alterar()

        '*************************************************************************************
        'Função que permite alterar informações apresentadas
        'Usado em apenas um botao: btn_Editar
        '*************************************************************************************
        Try
            ' This check blocks editing in read-only mode, in new-record mode and while editing is
            ' already active.
            If Not (btn_Editar.Enabled = True) Then Exit Sub

            Call Controla_Botoes(3)

            ' The text box gets focus only when it is enabled. For example, when X_ALTERAR is
            ' False, Controla_Botoes(3) changes nothing and the field may stay locked.
            If txt_Produto_Saida.Enabled = True Then txt_Produto_Saida.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record (numeric code) is reloaded from the database, discarding unsaved edits and
    ''' returning to view mode. An unsaved entry is reset back to the new-record state instead.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' CLng cannot fail here because of the IsNumeric test. Localizar consumes this
                ' global value and resets it to 0.
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has two roles, chosen by whether lbl_Cod holds a numeric code. A saved record is deleted
    ''' from the table after confirmation. An unsaved entry is only abandoned after confirmation.
    ''' Both roles end in Novo(2).
    ''' </summary>
    Private Sub Excluir()

        '*************************************************************************************
        'Função que exclui dados do Banco de Dados.
        '*************************************************************************************
        Try
            If Not (btn_Excluir.Enabled = True) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            'Se for exclusão
            If IsNumeric(lbl_Cod.Text) Then

                'Confirma exclusão...
                If MsgBox("Confirma Exclusão da Marca : " & txt_Produto_Saida.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                ' Loading_Inicia runs only on the delete path, after the user has confirmed.
                Loading_Inicia(False)

                'Exclusão...
                Call Deleta_Dados("TBL_MATERIAIS_TRANSFERENCIA", "(CD_MARCA = " & lbl_Cod.Text & ")")

            Else    'Senao cancela cadastro...
                ' The default button is No (vbDefaultButton2), so pressing Enter keeps the entry
                ' being typed.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            'Reinicializa Campos
            Call Novo(2)

            ' By this point Novo(2) has closed TbMarca, skipped the save prompt (which only runs
            ' for Comando 0) and put the form back in new-record mode.
            If txt_Produto_Saida.Enabled = True Then txt_Produto_Saida.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then inserts or updates through TbMarca, then reloads the saved row through
    ''' Localizar. A save that completes therefore always ends in view mode with btn_Salvar
    ''' disabled, which Novo(0) uses to detect success.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        '*************************************************************************************
        'Função que testa campos, caso OK, executa o comando SQL (Insert ou Update)            
        '*************************************************************************************
        Try
            ' Callers such as Relatorio and FormClosing call Gravar unconditionally. This guard
            ' turns those calls into no-ops in view or read-only mode.
            If Not (btn_Salvar.Enabled) Then Exit Sub

            'be sure the current data is validated
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' This required-field check repeats the Validating rule, because Validating may never
            ' have fired if the field was not visited.
            If Trim(txt_Produto_Saida.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Saida, "Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Checks every error that the provider holds on this form, not just the name field.
            ' Any error left from validation aborts the save before the database is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Loading_Inicia(False)

                'Abre a tabela vazia
                With TbMarca
                    ' A closed recordset (state 0) is opened on a query filtered by CD_MARCA = 0,
                    ' which gives the column layout for AddNew. When the recordset is already open
                    ' from Localizar, the update goes to the row it was positioned on.
                    If .State = 0 Then
                        Dim SQl As String = "SELECT CD_MARCA, CD_USUARIO, CD_USUARIOAT, DS_MARCA, DT_CADASTRO, DT_ATUALIZACAO, " &
                                            "DS_OBS " &
                                            "FROM DBO.TBL_MATERIAIS_TRANSFERENCIA WHERE (CD_MARCA = 0)"
                        ' The query text is cleared right after Open, because the recordset keeps
                        ' its own source.
                        .Open(SQl, , 2, 2)
                        SQl = String.Empty
                    End If

                    'Testa se é alteração ou inclusão
                    If Not (IsNumeric(lbl_Cod.Text)) Then
                        'Inclusão
                        .AddNew()
                        ' The creating user is written only on insert. CD_USUARIOAT and
                        ' DT_ATUALIZACAO below are written on every save, so the creator survives
                        ' later edits.
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If

                    'Update de Dados
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    ' The name and notes are copied from the controls exactly as typed. The
                    ' required check above only rejects a name that is blank after Trim.
                    .Fields("DS_MARCA").Value = txt_Produto_Saida.Text
                    .Fields("DS_OBS").Value = txt_OBS.Text
                    ' The update timestamp comes from Busca_DataHora_Servidor rather than from the
                    ' local clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    ' An exception from Update goes to the Catch block, which cancels the pending
                    ' change.
                    .Update()
                End With

                ' On insert, lbl_Cod is then filled from Busca_Identity for the table. This makes
                ' the code numeric, so CLng below succeeds and later saves go down the update
                ' path.
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                'Testa se é inclusão ou alteração para Identity
                If Not (IsNumeric(lbl_Cod.Text)) Then
                    'Busca Identity para apresentação
                    lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_TRANSFERENCIA")
                End If
                'Busca Dados
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                ' Reloads through Localizar so that the login names and dates come from the view
                ' and Controla_Botoes(4) switches to view mode. Later saves of this record write
                ' through the recordset that Localizar opened on the view.
                Call Localizar()

                'Limpa Mensagens
                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            ' A pending AddNew or edit is discarded only when the recordset is open and positioned
            ' on a row. This stops the shared recordset from carrying a half-finished change into
            ' the next save.
            If TbMarca.State = 1 AndAlso Not TbMarca.BOF AndAlso Not TbMarca.EOF Then TbMarca.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the global Codigo_Pesquisado. Cancelar, Gravar, the search
    ''' shortcut and the Shown handler all set that value before calling. A value of 0 means nothing
    ''' was chosen, so the method returns and leaves the screen unchanged.
    ''' </summary>
    Private Sub Localizar()

        '*************************************************************************************
        'Função utilizada para preencher dados nos TextBox
        '*************************************************************************************

        Try
            'Testa Se Alguém pesquisou, caso Sim carrega Dados
            If Codigo_Pesquisado = 0 Then Exit Sub

            'Chama Type_Cast
            Call Type_Cast(Me)

            ' The status update runs only after the zero check, so an empty search leaves the
            ' previous status text in place.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' Loading_Inicia is called only after a code has been confirmed, just before the query
            ' runs.
            Loading_Inicia(False)

            With TbMarca
                ' An open recordset is closed first, because Open cannot be called on it again
                ' while it is open. This also drops the row that Gravar may have been writing to.
                If .State = 1 Then .Close()
                Dim SQl As String = "SELECT CD_MARCA, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, DS_MARCA, DT_CADASTRO, DT_ATUALIZACAO, " &
                                    "DS_OBS FROM DBO.SEL_MATERIAIS_TRANSFERENCIA WHERE (CD_MARCA = " & CStr(Codigo_Pesquisado) & ")"

                ' The query runs against the SEL_MATERIAIS_TRANSFERENCIA view, which supplies the
                ' login names (DS_LOGIN, DS_LOGINAT) that the table query in Gravar does not have.
                .Open(SQl, , 2, 2)
                'Apaga Variavel Global e Variável
                Codigo_Pesquisado = 0
                ' Codigo_Pesquisado has just been reset to 0, so a repeated call without a new
                ' code does nothing.
                SQl = String.Empty

                'Busca Dados das Tabelas
                If IsNumeric(.Fields("CD_MARCA").Value) Then
                    ' Each field is copied only when it passes its IsNumeric, IsDBNull or IsDate
                    ' test. Otherwise the control keeps whatever Type_Cast left. If no row
                    ' matched, reading a field at EOF raises an error, Trata_Erros handles it, and
                    ' Controla_Botoes(4) is never reached.
                    lbl_Cod.Text = CStr(.Fields("CD_MARCA").Value)
                End If

                'Busca Dados das Tabelas
                If Not (IsDBNull(.Fields("DS_MARCA").Value)) Then
                    ' The name goes into txt_Produto_Saida, the field that Gravar writes back to
                    ' DS_MARCA.
                    txt_Produto_Saida.Text = CStr(.Fields("DS_MARCA").Value)
                End If

                'Busca Dados das Tabelas
                If Not (IsDBNull(.Fields("DS_OBS").Value)) Then
                    txt_OBS.Text = CStr(.Fields("DS_OBS").Value)
                End If

                'Busca Data de Cadastro
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    ' The dates are shown using CStr's default date-to-text conversion.
                    lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                End If

                'Busca Data de Atualização
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                End If

                ' The labels that follow show who created and who last changed the record, taken
                ' from the view.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                'Relacionamentos
                If Not (IsDBNull(.Fields("DS_LOGIN").Value)) Then
                    ' DS_LOGIN is the creator's login, matching the CD_USUARIO that Gravar sets
                    ' only on insert.
                    lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                End If

                'Busca Usuário Atualização
                If Not (IsDBNull(.Fields("DS_LOGINAT").Value)) Then
                    ' DS_LOGINAT is the last editor's login, matching the CD_USUARIOAT that every
                    ' save sets.
                    lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                End If

            End With

            'Controles de Botões
            Call Controla_Botoes(4)

            ' Controla_Botoes(4) has just switched to view mode and, when a baseline exists,
            ' written the change log.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's "new" action. It is guarded by btn_Novo and offers to save an edit
    ''' in progress. Comando 2 is the reset after Excluir: it skips the guard and the prompt, and
    ''' closes TbMarca so that the next save inserts through an empty recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        '*************************************************************************************
        'Função que inicializa variaveis para inclusão de dados
        'Comando     : 
        ' 0          : Executa opção Novo
        ' 2          : Fecha Recordset e reinicializa Controles para preenchimento
        '*************************************************************************************
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            'Caso Sim, opção salvar
            If Comando = 0 Then
                ' This stops the shortcut key from starting a new record when the Novo button is
                ' disabled.
                If Not (btn_Novo.Enabled = True) Then Exit Sub

                ' A disabled btn_Editar means a new or edited record may be unsaved, so the user
                ' is asked before it is cleared.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        ' A completed save ends in Localizar and view mode, which disables
                        ' btn_Salvar. If the button is still enabled, the save did not complete,
                        ' so the typed data is kept instead of being wiped.
                        If btn_Salvar.Enabled = True Then Exit Sub
                        ' Validation errors still on the provider also keep the current entry on
                        ' screen.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            'Fecha Recordset caso não seja inclusão
            If Comando = 2 Then
                ' Only the Excluir reset closes the shared recordset. Comando 0 leaves it open.
                If TbMarca.State = 1 Then TbMarca.Close()
            End If

            'Chama Type_Cast
            Call Type_Cast(Me)

            'Busca Controles de Botoes - Função Controla_Botoes(1)
            Call Controla_Botoes(1)

            ' By this point the controls have been reset with Type_Cast and Controla_Botoes(1) has
            ' put the form in new-record mode, clearing both snapshots.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after closing has been accepted. Each recordset is closed only if it is open (state 1),
    ''' and then the references are released before Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Transferencia_Estoque_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Fecha os Recordset
            If TbMarca.State = 1 Then TbMarca.Close()
            ' Clearing the field is why nothing may use TbMarca after the form has closed.
            TbMarca = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            ' TbPermissoes is released last among the recordsets, since FormClosing read its
            ' X_Alterar flag just before this handler runs.
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The unsaved-changes check runs only for users with X_ALTERAR and only while btn_Editar is
    ''' disabled (the editing state). Read-only users close without any prompt.
    ''' </summary>
    Private Sub frm_Materiais_Transferencia_Estoque_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Se True, verifica alterações
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    ' The default button is Cancel (vbDefaultButton3), so pressing Enter keeps the
                    ' form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel    'Cancela
                            ' Cancel keeps the form open and leaves the handler before the
                            ' error-provider check below runs.
                            e.Cancel = True

                            Exit Sub
                        Case MsgBoxResult.Yes       'Sim
                            ' Yes attempts a save. If that save leaves validation errors, the
                            ' check below cancels the close.
                            Call Gravar(0)

                        Case MsgBoxResult.No        'Nao
                            'Nao grava e fecha form
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent itself is closing, the form is disposed right
                            ' away after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' The close is cancelled whenever errors remain on the provider. For example,
                ' choosing Yes with a blank name makes Gravar flag the field, so the close is
                ' cancelled here. Choosing No clears the provider first, so the close goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys in the Cd_* values. Only keys pressed without Shift
    ''' are handled. Each branch leaves e.Handled False and exits after running its single action.
    ''' </summary>
    Private Sub frm_Materiais_Transferencia_Estoque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            '**********************************************************
            '* Rotina de Tratamento de Atalhos                        *
            '**********************************************************
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' e.Handled stays False, so the key is not marked as handled and continues to any
                ' other handlers.
                e.Handled = False
                Call Novo(0)
                ' Focus moves only when the name field was left enabled, for example not for a
                ' read-only user.
                If txt_Produto_Saida.Enabled = True Then txt_Produto_Saida.Focus()

                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                ' Gravar applies its own btn_Salvar guard, so this shortcut does nothing in view
                ' mode.
                Call Gravar(0)

                Exit Sub
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                'testa alterações antes de pesquisar
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' An edit in progress must be saved or dropped before searching. Answering No
                    ' clears the provider so that the check below does not block the search.
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If

                ' A failed save keeps its errors on the provider, and this check then cancels the
                ' search so the entered data is not replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                'Passa Dados para pesquisa
                frm_Nome = Me.Name & "_Marca"

                ' The search form is opened with "frm_Materiais_Marca". Localizar then loads
                ' whatever code the search left in Codigo_Pesquisado, and loads nothing if that
                ' code is still 0.
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

                Call Localizar()

                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                ' Relatorio may save before printing, as described in its own comment.
                Call Relatorio()

                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                ' Alterar checks btn_Editar itself, so the shortcut cannot bypass a disabled
                ' button.
                Call Alterar()

                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                ' Excluir checks btn_Excluir itself and decides between deleting and abandoning
                ' the entry.
                Call Excluir()

                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus is set before Cancelar reloads or resets the screen.
                If txt_Produto_Saida.Enabled = True Then txt_Produto_Saida.Focus()

                Call Cancelar()

                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows the table information for this form, with both extra arguments left empty.
                Call Informacao_Tabelas(Me, "", "")

                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing goes through FormClosing, so the save prompt and error check still
                ' apply.
                Me.Close()

                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab, as the comment below describes.
    ''' </summary>
    Private Sub frm_Materiais_Transferencia_Estoque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            'Usado para dar Enter Like TAB
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The permissions must exist before Novo(0) reaches Controla_Botoes, which
    ''' reads them. TbMarca must have its connection and client cursor location before Gravar or
    ''' Localizar opens it.
    ''' </summary>
    Private Sub frm_Materiais_Transferencia_Estoque_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Get_Permissao_Usuario fills TbPermissoes for this form.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            ' Form settings are loaded after the toolbar hints and images have been applied.
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            'Abre Marca
            With TbMarca
                ' The connection is assigned once here. Later Open calls in Gravar and Localizar
                ' pass no connection and rely on this one.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'Prepara Tela para Inclusão de Dados
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the hint text "Nome da Marca." when the name field gets focus.
    ''' </summary>
    Private Sub txt_Produto_Saida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto_Saida.GotFocus
        Try
            Call ComFocus(Me, txt_Produto_Saida, "Nome da Marca.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every typed character is passed through Letras, and its result replaces the key character.
    ''' </summary>
    Private Sub txt_Produto_Saida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto_Saida.KeyPress
        'Só letras...
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Sets or clears the provider error on the name field as it loses focus. Gravar and
    ''' FormClosing then read that error through Verifica_ErrorProvider.
    ''' </summary>
    Private Sub txt_Produto_Saida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto_Saida.Validating
        Try
            'Alterações do Text
            If txt_Produto_Saida.Text = txt_DescCampo Then Exit Sub

            ' A blank or whitespace-only name sets the error. Any other text clears it by passing
            ' an empty message.
            If Trim(txt_Produto_Saida.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Saida, "O Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Saida, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Novo shortcut key, so the click takes the same path as the keyboard through
    ''' KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Editar shortcut key, so the click is handled in KeyDown.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Excluir shortcut key, so the click is handled in KeyDown.
    ''' </summary>
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Imprimir shortcut key, so the click is handled in KeyDown.
    ''' </summary>
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Salvar shortcut key, so the click is handled in KeyDown.
    ''' </summary>
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Cancelar shortcut key, so the click is handled in KeyDown.
    ''' </summary>
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Ajuda shortcut key. KeyDown has no branch for it.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the InfoTab shortcut key, so the click is handled in KeyDown.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Sair shortcut key, so closing goes through the FormClosing checks.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            'Mandar o Evento de Teclas... Forçando o Evendo no Principal...
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Saida_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto_Saida.TextChanged

    End Sub

    ''' <summary>
    ''' Runs after Load, which has already left the form in new-record mode. When the form was
    ''' opened with frm_Nome set to "CHAMOU_CADASTRO" and a positive code, that record is loaded
    ''' straight away.
    ''' </summary>
    Private Sub frm_Materiais_Transferencia_Estoque_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    'Chama Localizar para exibir registro...
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Calls SemFocus with mode 1 when the name field loses focus.
    ''' </summary>
    Private Sub txt_Produto_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto_Saida.LostFocus
        Try
            Call SemFocus(Me, txt_Produto_Saida, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the hint text "Observações Gerais." when the notes field gets focus.
    ''' </summary>
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Try
            Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Calls SemFocus with mode 1 when the notes field loses focus, like the name field.
    ''' </summary>
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Try
            Call SemFocus(Me, txt_OBS, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history can be opened only for a saved record with a numeric code. frm_Nome is
    ''' set to this form's name before the history search form is opened.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) Then

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        Else
            Exit Sub
        End If
    End Sub
End Class
