' Edits the extra fields of one service-order service row: brand and model codes, two
' identification texts and a registration text. The row key in lbl_ID and the header labels are
' copied from the open frm_Ordem_Servico_Servicos form. Load reads the user's permissions,
' prepares the shared recordset and calls Localizar, which fills the controls, records a baseline
' snapshot and puts the buttons into edit mode. Toolbar buttons send their shortcut keys, so every
' command goes through the form's KeyDown handler. Gravar writes the row, reloads it, logs the
' differences against the baseline through Controla_Botoes(4), and closes the form.
Imports System.ComponentModel
Imports ADODB

Public Class frm_Ordem_Servico_Servicos_Dados_Adicionais

    ''' <summary>
    ''' Holds the row being edited. Localizar opens it on the SEL_ORDEM_SERVICO_SERVICOS view,
    ''' Gravar updates through it, Novo(2) closes it, and FormClosed releases it.
    ''' </summary>
    Dim Tb_DadosAdicionais As New Recordset
    ''' <summary>
    ''' Holds the permission row filled by Get_Permissao_Usuario in Load. Controla_Botoes and
    ''' FormClosing read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so it must be filled before
    ''' either runs.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource

    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter

    Dim myDA As System.Data.SqlClient.SqlDataAdapter
    Dim myDataSet As System.Data.DataSet

    Dim Nr_Umidade As String
    ''' <summary>
    ''' When this is positive, Controla_Botoes(1) copies it and Desc_Entidade into the header labels
    ''' of a new record.
    ''' </summary>
    Dim Cod_Entidade As Long
    Dim Desc_Entidade As String

    ''' <summary>
    ''' Screen snapshots used for the change log. A length of one means "no baseline yet". A longer
    ''' array means Carrega_Vetor_Dados_Tela has filled it.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission view for this form's name and the current user through Abrir_RecordSet.
    ''' If insert, delete and alter are all false, it appends a read-only suffix to the caption. Any
    ''' error goes to Trata_Erros and is not raised.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                ' The method name and form name are passed along with the query, which gives
                ' Abrir_RecordSet context for its reports.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
                '********************************************************************************************************************
                'Caso Somente Leitura Incluir ambos os Campos
                SQL = String.Empty
                If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Takes toolbar icons from the main form's shared image list by fixed position, so reordering
    ''' that list changes which icon each button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)                'Novo
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)              'Editar
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)             'Excluir
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)           'Consultar
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)              'Salvar
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)            'Cancelar 
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)               'Ajuda
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)          'Informação
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)                'Sair
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)                'Log de Alterações

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Sets which fields and buttons are enabled from the command and the stored permissions. 1 =
    ''' new, 2 = consult (no change), 3 = edit, 4 = after save or cancel. If all three permission
    ''' flags are false, the form is locked whatever the command. Example: a user with X_ALTERAR
    ''' true and X_INCLUIR and X_EXCLUIR false who calls 3 gets enabled fields, Salvar on and
    ''' Excluir off. A later call to 4 gives Novo off, Editar on and Salvar off.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            With TbPermissoes
                'Se Não Possuir Nenhuma das Permissões Seprare Somente Leitura
                'Normal
                If (.Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False) Then
                    ' Mode 2 of Habilita_Campo is the one used in every locked state, and mode 1
                    ' in every state that allows editing.
                    Call Habilita_Campo(2, Me)
                    Me.btn_Novo.Enabled = False
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Editar.Enabled = False
                    Me.btn_Excluir.Enabled = False
                Else
                    Select Case Comando

                        Case 1          'Novo Registro
                            If .Fields("X_INCLUIR").Value = True Then
                                'Liberar Campos
                                Call Habilita_Campo(1, Me)

                                'Liberar Botões
                                Me.btn_Salvar.Enabled = True
                                Me.btn_Excluir.Enabled = True
                            Else
                                'Liberar Campos
                                Call Habilita_Campo(2, Me)

                                'Liberar Botões
                                Me.btn_Salvar.Enabled = False
                                Me.btn_Excluir.Enabled = False
                            End If

                            'Inicializa Vetores Para Armazenar os Dados antes e após Alteração
                            ReDim Vetor_Dados_Atual(0)
                            ReDim Vetor_Dados_Anterior(0)

                            Me.btn_Novo.Enabled = False
                            Me.btn_Editar.Enabled = False
                            Me.btn_Cancelar.Enabled = True

                            'Tratamento para Enviar Fornecedor pelo Cadastro de Pessoas
                            If Cod_Entidade > 0 Then
                                Me.lbl_Cod.Text = Cod_Entidade
                                Me.lbl_Produto.Text = Desc_Entidade
                            End If

                            frm_Principal.ErrorProvider.Clear()

                        Case 2          'Consultar

                        Case 3          'Alterar
                            ' If the user lacks alter permission, nothing changes here. The
                            ' buttons keep their previous state.
                            If .Fields("X_ALTERAR").Value = True Then

                                'Liberar Campos
                                Call Habilita_Campo(1, Me)

                                'Liberar Botões
                                Me.btn_Salvar.Enabled = True
                                Me.btn_Editar.Enabled = False
                                If .Fields("X_EXCLUIR").Value = True Then
                                    Me.btn_Excluir.Enabled = True
                                Else
                                    Me.btn_Excluir.Enabled = False
                                End If

                                Me.btn_Cancelar.Enabled = True
                            End If

                        Case 4          'Cancelar / Salvar

                            'Liberar Campos
                            Call Habilita_Campo(2, Me)

                            'Liberar Botões
                            If .Fields("X_INCLUIR").Value = True Then
                                Me.btn_Novo.Enabled = True
                            Else
                                Me.btn_Novo.Enabled = False
                            End If
                            Me.btn_Salvar.Enabled = False
                            If .Fields("X_ALTERAR").Value = True Then
                                Me.btn_Editar.Enabled = True
                            Else
                                Me.btn_Editar.Enabled = False
                            End If
                            Me.btn_Excluir.Enabled = False
                            Me.btn_Cancelar.Enabled = False

                            frm_Principal.ErrorProvider.Clear()

                            'Atribui Valores Atuais ao Vetor
                            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                            ' Only a baseline taken by Localizar or an earlier pass through here
                            ' makes the array longer than one element. After Case 1 resets it to a single
                            ' slot, the first save or cancel only records a baseline and logs
                            ' nothing. Each later pass logs the differences against the previous
                            ' snapshot.
                            If Vetor_Dados_Anterior.Length > 1 Then
                                Call Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO_SERVICOS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                            End If
                            ' The current snapshot becomes the baseline, so the next save only
                            ' logs what changed after this one.
                            Vetor_Dados_Anterior = Vetor_Dados_Atual

                    End Select
                End If
            End With

            ' This status text is set only when no exception occurred. On an error the last
            ' "Aguarde" message stays shown.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's own request and goes through the button and unsaved-data checks.
    ''' Comando 2 comes from Excluir and also closes the recordset, so the next Localizar or Gravar
    ''' reopens it. Both paths end by resetting the controls and entering new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then     'Se Botão Novo Estiver Desabilitado sai da Rotina
                    Exit Sub
                End If

                ' A disabled Editar button means an edit is in progress, which is why the user is
                ' offered a save first.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Gravar leaves Salvar enabled only when it exits early, for example when
                        ' lbl_ID is not numeric. In that case new-record mode is abandoned so the
                        ' unsaved edits stay on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If Tb_DadosAdicionais.State = 1 Then
                    Tb_DadosAdicionais.Close()
                End If
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless Editar is enabled. This mirrors the permission and state checks already
    ''' applied by Controla_Botoes.
    ''' </summary>
    Private Sub Alterar()

        Try
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            ' Focus is only moved when Habilita_Campo left the field enabled. Calling Focus on a
            ' disabled control has no effect.
            If Me.txt_Identificacao_DOT.Enabled = True Then
                Me.txt_Identificacao_DOT.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Discards edits. If the row key is numeric, the row is reloaded from the database, and
    ''' Localizar consumes Codigo_Pesquisado and resets it to 0. Otherwise the controls are reset
    ''' into new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(Me.lbl_ID.Text) = True Then
                Codigo_Pesquisado = Me.lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' If lbl_Cod holds a number, it deletes the rows matching it after a confirmation that
    ''' defaults to No. Otherwise it only confirms abandoning the entry. Both paths then reset the
    ''' form through Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & Me.lbl_Produto.Text & "?", _
                      vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                ' The filter uses CD_ENTIDADE equal to lbl_Cod. Carrega_Dados_Cabecalho fills
                ' lbl_Cod from the parent form's txt_Servico, not from lbl_ID.
                Call Deleta_Dados("TBL_ORDEM_SERVICO_SERVICOS", "(CD_ENTIDADE = " & Me.lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Call Novo(2)

            If Me.txt_Identificacao_DOT.Enabled = True Then
                Me.txt_Identificacao_DOT.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the edited fields into the current row. It runs only while Salvar is enabled and
    ''' lbl_ID holds a numeric key. A successful save ends by closing the form. The Comando argument
    ''' is not read here.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If Me.btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Tabbing out of the focused control lets its Validating and LostFocus handlers run,
            ' and the DoEvents below lets the queued keystroke be processed before the fields are
            ' read.
            SendKeys.Send("{TAB}")
            '===================================================================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If IsNumeric(Me.lbl_ID.Text) = False Then
                MsgBox("Serviço não Localizado!", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            '===================================================================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            '******************************************************************************************************************************************************
            'Grava / Localiza Observacoes
            '******************************************************************************************************************************************************
            With Tb_DadosAdicionais
                ' The recordset is normally already open from Localizar, on the SEL view, and the
                ' update goes through it. The table is only queried directly when it has been
                ' closed, for example by Novo(2).
                If .State = 0 Then
                    Dim SQL As String = ""
                    SQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE (CD_ID = " & Me.lbl_ID.Text & ")"
                    .Open(SQL, , 2, LockTypeEnum.adLockOptimistic)
                    SQL = String.Empty
                End If

                ' When no row matches, nothing is written, but the code still goes on to reload,
                ' which then reports that no record was found and closes the form.
                If .RecordCount > 0 Then
                    'Grava / Altera
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    ' Codes are stored only when the text is numeric, and text fields only when
                    ' non-blank. Otherwise the column is set to Null. Example: "12" in txt_Marca
                    ' stores 12, while "" or "  " stores Null.
                    If IsNumeric(txt_Marca.Text) = True Then
                        .Fields("CD_MARCA").Value = txt_Marca.Text
                    Else
                        .Fields("CD_MARCA").Value = System.DBNull.Value
                    End If
                    If IsNumeric(txt_Modelo.Text) = True Then
                        .Fields("CD_MODELO").Value = txt_Modelo.Text
                    Else
                        .Fields("CD_MODELO").Value = System.DBNull.Value
                    End If
                    If Trim(Me.txt_Identificacao_DOT.Text) <> "" Then
                        .Fields("DS_IDENTIFICACAO_DOT").Value = Me.txt_Identificacao_DOT.Text
                    Else
                        .Fields("DS_IDENTIFICACAO_DOT").Value = System.DBNull.Value
                    End If
                    If Trim(Me.txt_Identificacao_FOGO.Text) <> "" Then
                        .Fields("DS_IDENTIFICACAO_FOGO").Value = Me.txt_Identificacao_FOGO.Text
                    Else
                        .Fields("DS_IDENTIFICACAO_FOGO").Value = System.DBNull.Value
                    End If
                    If Trim(Me.txt_Matricula.Text) <> "" Then
                        .Fields("DS_MATRICULA").Value = Me.txt_Matricula.Text
                    Else
                        .Fields("DS_MATRICULA").Value = System.DBNull.Value
                    End If
                    ' The update time comes from Busca_DataHora_Servidor rather than the local
                    ' clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)
                    .Update()
                End If

            End With
            '******************************************************************************************************************************************************
            '******************************************************************************************************************************************************
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Codigo_Pesquisado = Me.lbl_ID.Text
            ' Reloading calls Controla_Botoes(3). Because Localizar keeps an existing baseline,
            ' the reloaded screen is compared against the pre-edit snapshot when
            ' Controla_Botoes(4) runs below.
            Call Localizar()

            ' GravarMD5 receives the CD_ID filter for the saved row and the table name.
            Call GravarMD5(String.Format("CD_ID = {0}", lbl_ID.Text), "TBL_ORDEM_SERVICO_SERVICOS", "")

            frm_Principal.st_Status.Text = "Pronto."
            ' This must follow Localizar. It re-enables Editar when the user may alter, so the
            ' Close below does not show the unsaved-record prompt in FormClosing.
            Call Controla_Botoes(4)
            Close()

        Catch Excp As Exception
            ' Pending field changes are dropped only when a current row exists. Calling
            ' CancelUpdate at BOF or EOF would raise its own error.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()
            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose key is in the shared Codigo_Pesquisado into the controls. Null columns
    ''' leave their control as Type_Cast left it. If no row is found, it warns and closes the form.
    ''' Otherwise it refreshes the header, takes the baseline snapshot if none exists, and enters
    ''' edit mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With Tb_DadosAdicionais

                If .State = ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                'Monta SQL
                Dim SQL As String = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                ' Cursor type 2 (adOpenDynamic) with optimistic locking keeps the recordset
                ' updatable, which Gravar relies on. The client cursor location set in Load still
                ' applies.
                .Open(SQL, , 2, LockTypeEnum.adLockOptimistic)
                ' The shared key is consumed here, so each caller must set Codigo_Pesquisado again
                ' before the next call.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("DS_IDENTIFICACAO_DOT").Value) Then Me.txt_Identificacao_DOT.Text = .Fields("DS_IDENTIFICACAO_DOT").Value
                    If Not IsDBNull(.Fields("DS_IDENTIFICACAO_FOGO").Value) Then Me.txt_Identificacao_FOGO.Text = .Fields("DS_IDENTIFICACAO_FOGO").Value
                    If Not IsDBNull(.Fields("DS_MATRICULA").Value) Then Me.txt_Matricula.Text = .Fields("DS_MATRICULA").Value
                    ' Codes are copied only when numeric. Dates are copied only when IsDate
                    ' accepts them, which also skips Null.
                    If IsNumeric(.Fields("CD_MARCA").Value) Then Me.txt_Marca.Text = .Fields("CD_MARCA").Value
                    If IsNumeric(.Fields("CD_MODELO").Value) Then Me.txt_Modelo.Text = .Fields("CD_MODELO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    If Not IsDBNull(.Fields("DS_MODELO").Value) Then Me.lbl_Modelo.Text = .Fields("DS_MODELO").Value
                    If Not IsDBNull(.Fields("DS_MARCA").Value) Then Me.lbl_Marca.Text = .Fields("DS_MARCA").Value

                Else
                    MsgBox("Nenhum Registro Localizado!", vbExclamation, My.Application.Info.Title)
                    ' Loading_Fim is called here too because Exit Sub skips the call after the
                    ' With block.
                    Call Loading_Fim(False)
                    Me.Close()
                    Exit Sub
                End If
            End With

            Call Loading_Fim(False)

            'Carrega Cabeçalho 
            Call Carrega_Dados_Cabecalho()

            ' The first load records the baseline that the next save compares against.
            If Vetor_Dados_Anterior.Length <= 1 Then
                Vetor_Dados_Anterior = Carrega_Vetor_Dados_Tela(Me)
            End If

            Call Controla_Botoes(3)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the key, code, item and description from the default instance of
    ''' frm_Ordem_Servico_Servicos. That form must hold a loaded service row, because lbl_ID drives
    ''' Load, Gravar and Cancelar here.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            Me.lbl_ID.Text = frm_Ordem_Servico_Servicos.lbl_ID.Text
            Me.lbl_Cod.Text = frm_Ordem_Servico_Servicos.txt_Servico.Text
            Me.lbl_Item.Text = frm_Ordem_Servico_Servicos.ed_Item.Text

            Me.lbl_Produto.Text = frm_Ordem_Servico_Servicos.lbl_Servico.Text

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets only when they are open (state 1), so a form that never
    ''' loaded a row still closes without error.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Servicos_Dados_Adicionais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Tb_DadosAdicionais.State = 1 Then
                Tb_DadosAdicionais.Close()
            End If

            Tb_DadosAdicionais = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys, which fire only while Shift is not held. The
    ''' toolbar buttons send these same keys, so a mouse click and a key press take the same path.
    ''' Each branch leaves e.Handled false and exits after its command.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Servicos_Dados_Adicionais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False : Call Gravar(0) : Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False : Call Alterar() : Exit Sub
            End If

            ' Focus moves to the first field before Cancelar reloads the row, so the field is
            ' already focused when it returns to edit mode.
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If Me.txt_Identificacao_DOT.Enabled = True Then
                    Me.txt_Identificacao_DOT.Focus()
                End If

                Call Cancelar() : Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If Me.txt_Identificacao_DOT.Enabled = True Then
                    Me.txt_Identificacao_DOT.Focus()
                End If

                Call Cancelar() : Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False : Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_SERVICOS", "SEL_ORDEM_SERVICO_SERVICOS") : Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False : Me.Close() : Exit Sub
            End If

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Servicos_Dados_Adicionais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Sends the key name returned by Busca_Descricao_Tecla for Cd_Editar, wrapped in braces, so
    ''' the action runs in the KeyDown handler rather than here.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must be loaded before Controla_Botoes reads them. The
    ''' recordset needs its connection and client cursor before Localizar opens it. The header must
    ''' be copied before lbl_ID can become the key to search for.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Servicos_Dados_Adicionais_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With Tb_DadosAdicionais
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Carrega_Dados_Cabecalho()
            Codigo_Pesquisado = lbl_ID.Text
            Call Localizar()

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users with alter permission. A disabled Editar button marks an unsaved edit.
    ''' Cancel keeps the form open. Yes saves. No clears the error icons and disposes the form when
    ''' the MDI parent is closing. Afterwards, closing is blocked if Verifica_ErrorProvider reports
    ''' remaining errors.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Servicos_Dados_Adicionais_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", _
                                       MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                        Case Else
                    End Select
                End If

                frm_Principal.ErrorProvider.Clear()
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Servicos_Dados_Adicionais_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The form is maximized after it is shown, not in its designer settings.
        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Each text field calls ComFocus on entry and SemFocus on exit. The description passed to
    ''' ComFocus names the field.
    ''' </summary>
    Private Sub txt_Matricula_GotFocus(sender As Object, e As EventArgs) Handles txt_Matricula.GotFocus
        Call ComFocus(Me, txt_Matricula, "Descrição da Matrícula.", 0)
    End Sub

    Private Sub txt_Matricula_LostFocus(sender As Object, e As EventArgs) Handles txt_Matricula.LostFocus
        Call SemFocus(Me, txt_Matricula, 1)
    End Sub

    Private Sub txt_Matricula_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Matricula.KeyPress
        ' Each typed character is passed through Letras with False, and the control receives
        ' whatever character Letras returns.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Identificacao_FOGO_GotFocus(sender As Object, e As EventArgs) Handles txt_Identificacao_FOGO.GotFocus
        Call ComFocus(Me, txt_Identificacao_FOGO, "Identificação FOGO.", 0)
    End Sub

    Private Sub txt_Identificacao_FOGO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Identificacao_FOGO.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Identificacao_FOGO_LostFocus(sender As Object, e As EventArgs) Handles txt_Identificacao_FOGO.LostFocus
        Call SemFocus(Me, txt_Identificacao_FOGO, 1)
    End Sub

    Private Sub txt_Identificacao_DOT_GotFocus(sender As Object, e As EventArgs) Handles txt_Identificacao_DOT.GotFocus
        Call ComFocus(Me, txt_Identificacao_DOT, "Identificação DOT.", 0)
    End Sub

    Private Sub txt_Identificacao_DOT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Identificacao_DOT.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Identificacao_DOT_LostFocus(sender As Object, e As EventArgs) Handles txt_Identificacao_DOT.LostFocus
        Call SemFocus(Me, txt_Identificacao_DOT, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The log search opens only when lbl_Cod is numeric. frm_Nome is set first so the search
        ' form can tell which form called it.
        If IsNumeric(Me.lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        Call ComFocus(Me, txt_Marca, "Código da Marca.", 1)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        Call SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' The typed character becomes its integer code, Numeros filters that code, and the result
        ' is turned back into a character. This keeps the key handling numeric.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same brand search as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed brand code against active brands (X_ATIVO = 1). If the code is found, it
    ''' shows the description and clears the error icon. If not, it sets the icon and cancels
    ''' validation, which keeps focus in the field. Text equal to txt_DescCampo skips the check.
    ''' Non-numeric or empty text clears the label and the icon without blocking. Example: "7" with
    ''' no active brand 7 shows the error and holds focus.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            If txt_Marca.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Marca.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()
                Dim Tb_1 As New Recordset
                Dim SQL As String
                With Tb_1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_1, SQL)
                    SQL = String.Empty
                    '--------------------------------------------------------------------------------------------------------------
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The lookup recordset is local and is closed on both branches, so nothing
                    ' stays open after validation.
                    .Close()
                End With

                Tb_1 = Nothing
            Else
                Me.lbl_Marca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        Try
            ' frm_Nome carries this form's name plus the "_Marca" suffix, and it is set before the
            ' search form opens.
            frm_Nome = Me.Name & "_Marca"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Modelo_GotFocus(sender As Object, e As EventArgs) Handles txt_Modelo.GotFocus
        Call ComFocus(Me, txt_Modelo, "Código do Modelo.", 1)
    End Sub

    Private Sub txt_Modelo_LostFocus(sender As Object, e As EventArgs) Handles txt_Modelo.LostFocus
        Call SemFocus(Me, txt_Modelo, 1)
    End Sub
    Private Sub txt_Modelo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Modelo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The Cd_Campo_Pesq key opens the model search, just as the brand field does.
    ''' </summary>
    Private Sub txt_Modelo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Modelo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Modelo_Click(sender, e)
            End If

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the brand check, but this lookup does not filter on X_ATIVO, so any model code
    ''' present in TBL_MATERIAIS_MODELO is accepted.
    ''' </summary>
    Private Sub txt_Modelo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Modelo.Validating
        Try
            If txt_Modelo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Modelo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo."
                Application.DoEvents()
                Dim Tb_1 As New Recordset
                Dim SQL As String
                With Tb_1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_MODELO FROM DBO.TBL_MATERIAIS_MODELO WHERE CD_MODELO = " & txt_Modelo.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_1, SQL)
                    SQL = String.Empty
                    '--------------------------------------------------------------------------------------------------------------
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Modelo.Text = .Fields("DS_MODELO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Tb_1 = Nothing
            Else
                Me.lbl_Modelo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Modelo_Click(sender As Object, e As EventArgs) Handles btn_Modelo.Click
        Try
            ' The "_Modelo" suffix is set on frm_Nome before the search opens, so this case is
            ' kept apart from the brand search that uses the same frm_PesqPadrao form.
            frm_Nome = Me.Name & "_Modelo"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Modelo", False, False)

        Catch Excp As Exception
            Call Trata_Erros(Excp.Message & vbNewLine & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
