' Maintains the single configuration row of TBL_CONFIGURACOES_EDOC through a Windows Forms editor.
' Load binds the shared Recordset to CnBanco and calls Localizar, which copies the first row of
' the SEL_CONFIGURACOES_EDOC view with CD_ID > 0 into the text boxes and puts the form in its
' read-only state. Toolbar clicks send their shortcut keys, so the actions are dispatched from the
' KeyDown handler to Alterar, Gravar, Cancelar or the search form. Gravar validates the fields,
' writes through the same Recordset (inserting when lbl_Cod holds no number) and then calls
' Localizar again. Each load that reaches Controla_Botoes(4) takes a snapshot of the screen values
' and, once an earlier snapshot exists, passes both to Grava_Vetor_Dados_Tela as change history.
Imports ADODB
Imports Mivorio.Empresarial.BD

Public Class frm_Configuracoes_Mivorio_EDoc

    ''' <summary>
    ''' Shared by Localizar and Gravar: Localizar leaves it open on the view row it read, and Gravar
    ''' updates that current row or, if the set is closed, opens an empty selection on the table for
    ''' an insert; FormClosed closes and releases it.
    ''' </summary>
    Private TbConfiguracao_Mivorio As New Recordset

    ''' <summary>
    ''' Screen values captured by Controla_Botoes(4) after each load; a length of one element means
    ''' no real snapshot has been taken yet.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' The previous snapshot; history is written only when it has more than one element, so the
    ''' first load after opening the form or after Controla_Botoes(1) only seeds it.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Icons are taken by fixed position from frm_Principal's shared image list; an index past the
    ''' end of the list throws, is reported through Trata_Erros, and leaves the later buttons
    ''' without icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)                'EDIÇÃO

            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)                'GRAVAR
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)              'CANCELAR
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)                 'AJUDA
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)            'INFO
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)                  'SAIR
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96) 'LOG/HISTÓRICO
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 clears the form for a new entry, 3 unlocks editing and 4 is the read-only state;
    ''' any other value only updates the status text. Save and Cancel are enabled exactly when Edit
    ''' is disabled, and the rest of the form reads btn_Editar.Enabled = False as "editing in
    ''' progress".
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the work starts.
            System.Windows.Forms.Application.DoEvents()

            Select Case Comando

                Case 1      '************** NOVO REGISTRO **************

                    Call Habilita_Campo(1, Me)                                      'Habilita os Campos do Cadastro
                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True

                    ' Resetting both snapshots to one element means the next Controla_Botoes(4)
                    ' only stores a baseline, so a new record gets no old-versus-new history
                    ' entry.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    frm_Principal.ErrorProvider.Clear()
                Case 3      '************** HABILITAR EDIÇÃO DE REGISTRO **************

                    Call Habilita_Campo(1, Me)
                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True

                Case 4      '************** PRONTO DO(A) CADASTRO **************

                    Call Habilita_Campo(2, Me)
                    Me.btn_Editar.Enabled = True
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    '********************************************************************************************************
                    'GRAVA CONTROLE DE ALTERAÇÕES NA INCLUSÃO E/OU ALTERAÇÃO DE REGISTROS SENDO:
                    'Chave - Descrição do Campo
                    'Valor Anterior ou Branco para Registro Novo
                    'Valor Atual
                    '********************************************************************************************************
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    System.Windows.Forms.Application.DoEvents()

                    Dim Codigo As String = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name,
                                                               "CD_ID", "TBL_CONFIGURACOES_EDOC")

                    ' Without a numeric CD_ID there is no key for the history, so the method
                    ' leaves before taking a snapshot; on this path the status text is not reset
                    ' to "Pronto.".
                    If Not IsNumeric(Codigo) Then
                        Exit Sub
                    End If

                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' Example: the first Localizar after Load finds Vetor_Dados_Anterior with
                    ' length 1 and only stores the snapshot; after an edit and Gravar, Localizar
                    ' comes back here, the earlier snapshot has more than one element, and both
                    ' versions are logged under Codigo.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_EDOC", Codigo, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' The current snapshot becomes the baseline for the next save's comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Acts only from the read-only state, so pressing the edit key while already editing
            ' does nothing.
            If Not btn_Editar.Enabled Then Exit Sub

            Controla_Botoes(3)

            If txt_Usuario.Enabled Then

                txt_Usuario.Focus()

            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits: with a stored code the row is reloaded through Localizar, which also
    ''' restores the read-only state; without one the form is reset to a blank new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_Cod.Text) Then

                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            Else

                Call Type_Cast(Me)
                Controla_Botoes(1)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' Runs only while editing, which is when Save is enabled.
            If Not btn_Salvar.Enabled Then Exit Sub

            '************************************
            'Faz Trigger Para Pegar Campo Atual
            '************************************
            System.Windows.Forms.SendKeys.Send("{TAB}")

            ' Each required field that is empty after trimming gets an ErrorProvider message; all
            ' three are checked before anything stops, so every missing field is marked at once.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            '**********************************************
            'Force o Foco nos Campos Obrigatórios no Grupo
            '***********************************************
            If Trim(txt_Usuario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "Nome da Região é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Senha.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "A Senha é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Url.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Url, "Endereço Http é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            '****************************************
            'Verifica se Todos os Campos Obrigatório
            'Foram Totalmente Preenchidos
            '****************************************
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any error left on the form, including ones set earlier by the Validating
                ' handlers, stops the save here, before Loading_Inicia and before any write.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Cmd_Grava As String = ""

            '*********************************************************************************
            'Define o Comando que deverá Ser Executado
            '*********************************************************************************
            With TbConfiguracao_Mivorio
                ' ADO State 0 means closed, for example after Novo(2); a selection with CD_ID = 0
                ' opens an empty, updatable set with the table's columns, ready for AddNew.
                If TbConfiguracao_Mivorio.State = 0 Then
                    Cmd_Grava = "SELECT * FROM DBO.TBL_CONFIGURACOES_EDOC WHERE (CD_ID = 0)"
                    .Open(Cmd_Grava, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockPessimistic)
                    Cmd_Grava = String.Empty
                End If

                ' A non-numeric lbl_Cod means a new row: AddNew creates it and CD_USUARIO is set
                ' only on insert; otherwise the fields below overwrite the current row left by
                ' Localizar, and only CD_USUARIOAT changes user.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                Dim Sistema As New Cryptografia()

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' E-mail and password pass through clsCrypto with True before storage and
                ' Localizar reads them back with False; the access key and URL are stored as
                ' typed.
                .Fields("DS_EMAIL").Value = Sistema.clsCrypto(txt_Usuario.Text, True)
                .Fields("DS_SENHA").Value = Sistema.clsCrypto(txt_Senha.Text, True)
                .Fields("DS_CHAVE_ACESSO_WS").Value = txtChaveAcesso.Text
                .Fields("DS_URL").Value = txt_Url.Text

                ' The update time comes from Busca_DataHora_Servidor, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' If Update throws, the Catch cancels the pending row edit before reporting.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's key is read back with Busca_Identity so the reload and later saves refer
            ' to it.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_EDOC")
            End If

            Codigo_Pesquisado = lbl_Cod.Text

            ' Reloading re-reads the row through the view and ends in Controla_Botoes(4), which
            ' returns to read-only and writes the change history.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate is tried only when the set is open (State 1) and positioned on a row,
            ' so the cleanup does not raise a second error.
            If TbConfiguracao_Mivorio.State = 1 AndAlso Not TbConfiguracao_Mivorio.BOF AndAlso Not TbConfiguracao_Mivorio.EOF Then TbConfiguracao_Mivorio.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub Localizar()
        Try
            ' Type_Cast runs before the query, so fields whose columns are DBNull keep whatever it
            ' left in them.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Cmd_Localiza As String = ""

            With TbConfiguracao_Mivorio
                ' The set is closed first so Open can be called again on the same object.
                If .State = 1 Then .Close()

                ' The query does not filter by a searched code: it returns every row with a
                ' positive CD_ID, and the fields below are read from the first one.
                Cmd_Localiza = "SELECT * FROM DBO.SEL_CONFIGURACOES_EDOC WHERE (CD_ID > 0)"
                .Open(Cmd_Localiza, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockPessimistic)
                ' Codigo_Pesquisado is reset to 0 once the query has been opened.
                Codigo_Pesquisado = 0
                Cmd_Localiza = String.Empty

                ' The count relies on the client-side cursor set in Load. With no rows, loading
                ' ends and the method returns without Controla_Botoes, so the buttons keep their
                ' previous state.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                Dim Sistema As New Cryptografia()

                ' Each column is copied only when it holds a usable value, numeric for CD_ID, a
                ' date for the two date labels, non-null for the rest.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value

                If Not IsDBNull(.Fields("DS_EMAIL").Value) Then txt_Usuario.Text = Sistema.clsCrypto(.Fields("DS_EMAIL").Value, False)
                If Not IsDBNull(.Fields("DS_SENHA").Value) Then txt_Senha.Text = Sistema.clsCrypto(.Fields("DS_SENHA").Value, False)
                If Not IsDBNull(.Fields("DS_URL").Value) Then txt_Url.Text = .Fields("DS_URL").Value
                If Not IsDBNull(.Fields("DS_CHAVE_ACESSO_WS").Value) Then txtChaveAcesso.Text = .Fields("DS_CHAVE_ACESSO_WS").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                ' DS_LOGIN and DS_LOGINAT are read from the view; Gravar never writes them.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' The focused control's text is kept in txt_DescCampo; each Validating handler skips
            ' its check while its field still equals that text.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' The snapshot is taken only after every control has been filled, so it holds the
            ' values just loaded.
            Call Controla_Botoes(4)

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 first offers to save pending edits; Comando 2 closes the set so the next Gravar
    ''' opens an empty selection and inserts; in every case the form is then reset to the new-entry
    ''' state.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Editar.Enabled Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Call Gravar(0)

                    End If

                End If

            End If

            If Comando = 2 AndAlso TbConfiguracao_Mivorio.State = 1 Then
                TbConfiguracao_Mivorio.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


#Region "Eventos do Formulário"

    Private Sub frm_Configuracoes_Mivorio_EDoc_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 means open; the reference is dropped after closing, before Libera_Form.
            If TbConfiguracao_Mivorio.State = 1 Then TbConfiguracao_Mivorio.Close()
            TbConfiguracao_Mivorio = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Mivorio_EDoc_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A disabled Edit button means an edit is in progress; the question defaults to
            ' Cancel.
            If Not btn_Editar.Enabled Then

                Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                    Case MsgBoxResult.Cancel

                        e.Cancel = True
                        Exit Sub

                    Case MsgBoxResult.Yes

                        ' If Gravar's validation fails, its errors stay on the ErrorProvider and
                        ' the final check below keeps the form open.
                        Call Gravar(0)

                    Case MsgBoxResult.No

                        frm_Principal.ErrorProvider.Clear()
                        ' When the MDI parent is closing, the form is disposed right after the
                        ' user declines to save.
                        If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                End Select

            End If

            ' Runs on every path except Cancel: closing is blocked while any ErrorProvider message
            ' remains, so a failed save keeps the form open, while No clears the messages and lets
            ' it close.
            e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Mivorio_EDoc_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' CInt(e.Shift) = 0 requires that Shift is not held for each shortcut.
            If e.KeyCode = Cd_Novo And CInt(e.Shift) = 0 Then  'CTRL + N
                e.Handled = False

            ElseIf e.KeyCode = Cd_Salvar And CInt(e.Shift) = 0 Then  'CTRL + G
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And CInt(e.Shift) = 0 Then  'F4
                e.Handled = False

                ' While editing, if Verifica_Localizar reports the displayed code, a save is
                ' offered with No as default; No clears the errors so the search can go on.
                If Not btn_Editar.Enabled Then

                    If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_EDOC", "CD_ID") Then

                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If

                    End If

                End If

                ' Errors left by a failed save abandon the search and keep the edit on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome is set to this form's name before the search form opens.
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Configuracoes_Mivorio_EDoc")
                ' After the search form returns, Localizar reloads the configuration row.
                Call Localizar()

            ElseIf e.KeyCode = Cd_Editar And CInt(e.Shift) = 0 Then  'F5
                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Cd_Cancelar And CInt(e.Shift) = 0 Then  'ESC
                e.Handled = False
                ' Focus moves to txt_Usuario before Cancelar reloads or resets the fields.
                If txt_Usuario.Enabled Then txt_Usuario.Focus()

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And CInt(e.Shift) = 0 Then  'F2
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_EDOC", "SEL_CONFIGURACOES_EDOC")
            ElseIf e.KeyCode = Cd_Sair And CInt(e.Shift) = 0 Then  'F3

                e.Handled = False
                Me.Close()

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Mivorio_EDoc_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press reaching the form is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Mivorio_EDoc_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Only when frm_Nome is "CHAMOU_CADASTRO" and Codigo_Pesquisado is positive is the row
            ' loaded again after display; other openings rely on the Load call.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Mivorio_EDoc_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbConfiguracao_Mivorio
                ' Connection and client-side cursor are set once, before the first Open in
                ' Localizar; the client cursor supplies the RecordCount that Localizar checks.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Localizar()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Eventos dos Controles do Formulário"

    Private Sub txt_Usuario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Usuario.GotFocus
        Call ComFocus(Me, txt_Usuario, "Nome de Usuário.")
    End Sub

    Private Sub txt_Usuario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Usuario.LostFocus
        Call SemFocus(Me, txt_Usuario)
    End Sub

    Private Sub txt_Usuario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Usuario.KeyPress
        ' Every character typed is replaced by the result of Letras.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Usuario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Usuario.Validating
        Try
            ' An unchanged value equal to txt_DescCampo is not re-validated; otherwise an empty
            ' field sets the error and a filled one clears it with an empty message.
            If txt_Usuario.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Usuario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "O Nome da Região é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Toolbar buttons send their configured key, so each action runs through the KeyDown
            ' handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Usuario_TextChanged(sender As Object, e As EventArgs) Handles txt_Usuario.TextChanged

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a row that has a numeric code; frm_Nome is set to this
        ' form's name before the log form is shown.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")

        End If
    End Sub

    Private Sub txt_Senha_GotFocus(sender As Object, e As EventArgs) Handles txt_Senha.GotFocus
        Call ComFocus(Me, txt_Senha, "Senha do Usuário.")
    End Sub

    Private Sub txt_Senha_LostFocus(sender As Object, e As EventArgs) Handles txt_Senha.LostFocus
        Call SemFocus(Me, txt_Senha)
    End Sub

    Private Sub txt_Senha_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Senha.Validating
        Try
            ' Same rule as txt_Usuario: skipped while equal to txt_DescCampo, otherwise empty sets
            ' the error and filled clears it.
            If txt_Senha.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Senha.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "A Senha é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Url_GotFocus(sender As Object, e As EventArgs) Handles txt_Url.GotFocus
        Call ComFocus(Me, txt_Url, "Endereço Http Mivorio e-Doc.")
    End Sub

    Private Sub txt_Url_LostFocus(sender As Object, e As EventArgs) Handles txt_Url.LostFocus
        Call SemFocus(Me, txt_Url)
    End Sub

    Private Sub txt_Url_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Url.Validating
        Try
            ' Same rule for the URL field; Gravar repeats this check so an untouched empty field
            ' is still caught on save.
            If txt_Url.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Url.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Url, "Endereço Http é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Url, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
