' Edits the single fractionation production configuration row that belongs to each company and
' branch pair, stored in TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO and read back through the
' SEL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO view. Toolbar buttons only send shortcut keystrokes,
' and the form's KeyDown handler dispatches them to Novo, Gravar, Localizar, Alterar, Excluir,
' Cancelar and Relatorio. Localizar loads whatever code is in the shared Codigo_Pesquisado value,
' and Gravar writes through the same TbConfiguracao_Pedidos recordset and then reloads the row
' through Localizar. Controla_Botoes sets the button state from the TbPermissoes rights and keeps
' the before/after screen snapshots used for the change history. Load must fill TbPermissoes and
' set the connection before any other routine runs, and Shown then opens the current session's
' configuration or prefills a new one.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas


Public Class frm_Fracionamento_Configuracoes
    ''' <summary>
    ''' Shared by Localizar, Gravar, Novo and FormClosed. When Localizar has left it open on the
    ''' view row, Gravar updates that open cursor. When it is closed, Gravar reopens it on the table
    ''' before adding a row.
    ''' </summary>
    Dim TbConfiguracao_Pedidos As New Recordset
    ''' <summary>
    ''' Filled in Load and kept open until FormClosed. Controla_Botoes, Relatorio, FormClosing and
    ''' the KeyDown search branch all read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields, so it must
    ''' hold a row before any of them run.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Both snapshot arrays start with one element. A length above one means a real screen capture
    ''' has been stored by Controla_Botoes(4).
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "Funções"
    ''' <summary>
    ''' Opens this form's permission row for the current user into TbPermissoes, using the form name
    ''' and Codigo_Usuario as the filter. It appends " - SOMENTE LEITURA" to the caption when the
    ''' user has none of the insert, delete or alter rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is ADO's client-side cursor, which lets the later RecordCount
                ' checks return a real count.
                .CursorLocation = 3

                Dim Ln As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ln)

                Ln = String.Empty

                ' The three flags are read from the current row, so the query is expected to
                ' return at least one row for this form and user.
                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then Me.Text = Me.Text + " - SOMENTE LEITURA"
            End With

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Takes the toolbar icons by fixed position from the main form's shared image list. Reordering
    ''' that list changes which picture each button shows.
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

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a blank new record, 3 opens a loaded record for editing, and 4 shows a
    ''' freshly loaded record. Any other value only updates the status bar. Other routines treat
    ''' btn_Editar.Enabled as the "no pending edits" flag: they ask "Salvar Registro?" only when it
    ''' is False.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            Application.DoEvents()

            With TbPermissoes
                ' A user with none of the three rights gets this locked state whatever Comando was
                ' passed.
                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then
                    Call Habilita_Campo(2, Me)

                    btn_Novo.Enabled = False
                    btn_Salvar.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False
                Else
                    Select Case Comando
                        Case 1
                            ' In new mode the enabled Excluir button is reached with no numeric
                            ' code, so Excluir asks "Cancelar Cadastro?" instead of deleting.
                            If .Fields("X_INCLUIR").Value = True Then
                                Call Habilita_Campo(1, Me)

                                btn_Salvar.Enabled = True
                                btn_Excluir.Enabled = True
                            Else
                                Call Habilita_Campo(2, Me)

                                btn_Salvar.Enabled = False
                                btn_Excluir.Enabled = False
                            End If

                            ' Resetting both snapshots here makes the first load after a new or
                            ' cancelled entry only seed the history, instead of comparing against
                            ' the data of a different record.
                            ReDim Vetor_Dados_Atual(0)
                            ReDim Vetor_Dados_Anterior(0)

                            btn_Novo.Enabled = False
                            btn_Editar.Enabled = False
                            btn_Cancelar.Enabled = True

                            frm_Principal.ErrorProvider.Clear()

                        ' Without X_ALTERAR this case changes nothing, so the buttons stay as mode
                        ' 4 left them.
                        Case 3
                            If .Fields("X_ALTERAR").Value = True Then
                                Call Habilita_Campo(1, Me)

                                btn_Salvar.Enabled = True
                                btn_Editar.Enabled = False
                                btn_Excluir.Enabled = IIf(.Fields("X_EXCLUIR").Value = True, True, False)
                                btn_Cancelar.Enabled = True
                            End If

                        ' Reached from Localizar after every successful load, including the reload
                        ' that Gravar performs after saving.
                        Case 4
                            Call Habilita_Campo(2, Me)

                            btn_Novo.Enabled = IIf(.Fields("X_INCLUIR").Value = True, True, False)
                            btn_Salvar.Enabled = False
                            btn_Editar.Enabled = IIf(.Fields("X_ALTERAR").Value = True, True, False)
                            btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = False

                            frm_Principal.ErrorProvider.Clear()

                            ' Example: loading record 5 from search sees a one-element Anterior,
                            ' so it only stores the screen. After an edit and save, Gravar reloads
                            ' code 5; Localizar keeps Anterior because the code did not change, so
                            ' the comparison below writes the changed fields.
                            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                            ' The history is written only when an earlier snapshot exists. The
                            ' first load after Novo has a single-element array, so it only seeds
                            ' the snapshot. Each later load of the same record compares the screen
                            ' against the previous load and records the differences.
                            If Vetor_Dados_Anterior.Length > 1 Then
                                Call Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                            End If

                            ' From here on, the screen just loaded becomes the baseline that the
                            ' next reload of the same record is compared against.
                            Vetor_Dados_Anterior = Vetor_Dados_Atual

                    End Select
                End If
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Saves before printing so the report reads committed data. A new record is saved first, and
    ''' printing stops if it still has no code (for example, because validation failed). A loaded
    ''' record that is being edited by a user with alter rights triggers a save prompt.
    ''' </summary>
    Private Sub Relatorio()
        Dim Resp_Msg As Byte

        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = True Then
                    Else
                        Resp_Msg = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)

                        ' 6 is the MsgBox Yes result.
                        If Resp_Msg = 6 Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is a shared value that Centra_Relatorio consumes, so it must be
            ' set before that call. It limits the report to the configuration code on screen.
            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The guard matters because the shortcut key reaches this routine even when the toolbar button
    ''' is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database, discarding any unsaved screen edits. Because
    ''' the code is unchanged, Localizar keeps the history snapshot. An unsaved new entry is instead
    ''' cleared back to new mode.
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

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Handles two cases. A loaded record is deleted after confirmation. An unsaved new entry is
    ''' simply abandoned after confirmation. In both cases the form then returns to a blank new
    ''' record.
    ''' </summary>
    Private Sub Excluir()
        Dim Resp_Msg As Byte

        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then
                ' DefaultButton2 makes No the default answer, and 7 below is the MsgBox No result.
                Resp_Msg = MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

                If Resp_Msg = 7 Then Exit Sub

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")
            Else
                Resp_Msg = MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

                If Resp_Msg = 7 Then Exit Sub
            End If

            ' Novo(2) also closes TbConfiguracao_Pedidos, so the next Gravar opens a fresh cursor
            ' instead of writing to the cursor of the deleted row.
            Call Novo(2)

            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required codes, rejects a second configuration for the same company and
    ''' branch, writes the row, and then reloads it through Localizar so the labels, buttons and
    ''' history are refreshed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            'Identifica a Tecla para Salvar
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            ' These checks only attach error messages. The single decision to stop is made by
            ' Verifica_ErrorProvider below, which also catches errors left by the Validating
            ' handlers.
            If IsNumeric(txt_Empresa.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Filial.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' The duplicate check runs only for new records. Example: if company 1, branch 2
            ' already has a row, saving a new entry for 1/2 finds a CD_FILIAL and stops with a
            ' message.
            If IsNumeric(lbl_Cod.Text) = False Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para a Filial."

                Application.DoEvents()

                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FILIAL", "TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text) <> "" Then
                    MsgBox("Já Existe uma Configuração de Pedidos para a Filial Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)

                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConfiguracao_Pedidos
                Dim Ln As String = ""

                ' Filtering on CD_CONFIGURACAO = 0 opens a cursor meant to return no row, which
                ' serves only as a target for AddNew. No connection argument is passed, so it
                ' relies on the ActiveConnection set in Load.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Ln = "SELECT * FROM DBO.TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO WHERE (CD_CONFIGURACAO = 0)"
                    .Open(Ln, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    Ln = String.Empty
                End If

                ' Only a new record gets AddNew and a creating user. Existing records update the
                ' current cursor row and change only the user who last updated it.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text

                ' Each combo's SelectedIndex is stored as the flag value, and Localizar writes the
                ' field back into SelectedIndex. The item order in each combo therefore defines
                ' the stored values.
                .Fields("X_VALIDA_ESTOQUE").Value = cmb_Validar_Estoque.SelectedIndex
                .Fields("X_ALTERA_CUSTO_UNITARIO").Value = cmb_Altera_Custo_Unitario.SelectedIndex
                .Fields("X_ALTERA_CUSTO_TOTAL").Value = cmb_Altera_Custo_Total.SelectedIndex
                .Fields("X_ATUALIZA_FICHA_TECNICA_FRACIONAMENTO_ENTRADA").Value = cmb_Atualiza_Ficha_Tecnica.SelectedIndex
                .Fields("X_SUGERIR_CUSTO_SAIDA").Value = cmbSugerirCusto.SelectedIndex

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row gets its code from the table's identity only after Update. The code is
            ' then passed to Localizar through Codigo_Pesquisado.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO")

            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Except As Exception
            ' State 1 means the recordset is open. Cancelling a pending edit on a valid row keeps
            ' a failed AddNew or field assignment from being carried into the next Gravar.
            If TbConfiguracao_Pedidos.State = 1 AndAlso Not TbConfiguracao_Pedidos.BOF AndAlso Not TbConfiguracao_Pedidos.EOF Then TbConfiguracao_Pedidos.CancelUpdate()

            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado; a value of 0 means there is
    ''' nothing to load. It reopens the cursor on the view so the description and login columns come
    ''' along, fills the screen, and finishes by calling Controla_Botoes(4).
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The snapshot is reset only when a different record is being loaded. Reloading the
            ' same code keeps it, so the history can compare the state before and after the save.
            If lbl_Cod.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConfiguracao_Pedidos
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Dim Ln As String = "SELECT * FROM DBO.SEL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"
                .Open(Ln, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Codigo_Pesquisado is cleared as soon as the query is issued, so a later call
                ' does not reload the same record by accident.
                Codigo_Pesquisado = 0

                Ln = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_CONFIGURACAO").Value) = True Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value

                    If IsNumeric(.Fields("CD_EMPRESA").Value) = True Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) = True Then txt_Filial.Text = .Fields("CD_FILIAL").Value

                    ' The stored flag values must be valid indexes for their combos, because
                    ' SelectedIndex rejects out-of-range values.
                    cmb_Validar_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE").Value)
                    cmb_Altera_Custo_Unitario.SelectedIndex = Convert.ToInt32(.Fields("X_ALTERA_CUSTO_UNITARIO").Value)
                    cmb_Altera_Custo_Total.SelectedIndex = Convert.ToInt32(.Fields("X_ALTERA_CUSTO_TOTAL").Value)
                    cmb_Atualiza_Ficha_Tecnica.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_FICHA_TECNICA_FRACIONAMENTO_ENTRADA").Value)
                    cmbSugerirCusto.SelectedIndex = Convert.ToInt32(.Fields("X_SUGERIR_CUSTO_SAIDA").Value)

                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                    Application.DoEvents()

                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If IsDBNull(.Fields("DS_EMPRESA").Value) = False Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                    If IsDBNull(.Fields("DS_FILIAL").Value) = False Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                Else
                    Call Loading_Fim(False)

                    Exit Sub
                End If
            End With

            ' The Validating handlers exit early when a field's text equals txt_DescCampo. Storing
            ' the focused control's text here keeps the just-loaded value from triggering a
            ' lookup.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's Novo command: it respects the button state and offers to save
    ''' pending edits, and stays on the current record if that save leaves validation errors.
    ''' Comando 2 comes from Excluir and closes the cursor. Both paths end in a cleared screen in
    ''' new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' An enabled Editar button means the shown record has no unsaved edits, so no save
                ' prompt is needed.
                If btn_Editar.Enabled = True Then
                Else
                    Dim Resp_Msg As Byte = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)

                    If Resp_Msg = 6 Then
                        Call Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbConfiguracao_Pedidos.State = ADODB.ObjectStateEnum.adStateOpen Then TbConfiguracao_Pedidos.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Form"
    ''' <summary>
    ''' Closes and releases both recordsets before handing the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Fracionamento_Configuracoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao_Pedidos.State = ADODB.ObjectStateEnum.adStateOpen Then TbConfiguracao_Pedidos.Close()

            TbConfiguracao_Pedidos = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The unsaved-changes prompt is shown only to users with alter rights, and only while the
    ''' record is in new or edit mode. Cancel keeps the form open. After a Yes, e.Cancel ends up
    ''' reflecting any errors left by the failed validation, so the form stays open until they are
    ''' fixed.
    ''' </summary>
    Private Sub frm_Fracionamento_Configuracoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default answer.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed here after the
                            ' user chooses not to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case vbCancel
                            e.Cancel = True

                            Exit Sub
                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches every form command. The keys come from the shared Cd_* codes, and none of them
    ''' fires while Shift is held. The toolbar buttons reach these same branches through SendKeys.
    ''' </summary>
    Private Sub frm_Fracionamento_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False

                Call Novo(0)

                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                ' Before opening the search, edits to a loaded record may be saved, depending on
                ' Verifica_Localizar's result. The search is skipped if errors remain.
                Dim Resp_Msg As Byte

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = True Then
                    Else
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", "CD_CONFIGURACAO") = True Then
                            Resp_Msg = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

                            If Resp_Msg = 6 Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome is set to this form's name before the search form opens.
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqFracionamento_Configuracoes, "frm_Fracionamento_Configuracoes")

                ' Loads whatever code the search left in Codigo_Pesquisado; a value of 0 leaves
                ' the screen unchanged.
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

                ' Focus is moved before Cancelar reloads or clears the screen.
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", "SEL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False

                Me.Close()
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Fracionamento_Configuracoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes. The connection and client cursor must be set before Localizar or Gravar open
    ''' the recordset without a connection argument.
    ''' </summary>
    Private Sub frm_Fracionamento_Configuracoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbConfiguracao_Pedidos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Call Novo(0)

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Botões"
    ''' <summary>
    ''' Each button sends its command key in braces, so a click follows the same KeyDown path and
    ''' checks as the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set to this form's name before the search key is sent.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A caller that sets frm_Nome to "CHAMOU_CADASTRO" with a code above 0 gets that record loaded
    ''' directly. Otherwise the session's company and branch decide: an existing configuration is
    ''' loaded, or a new one is prefilled. Example: with company 1 and branch 3 and no row, the text
    ''' boxes get "1" and "3" and their descriptions.
    ''' </summary>
    Private Sub frm_Fracionamento_Configuracoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()

                        Exit Sub
                    End If
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."

            Application.DoEvents()

            If Busca_Count("TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                ' Only one configuration is expected per pair, so the CD_CONFIGURACAO found here
                ' is passed straight to Localizar.
                Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial)

                Call Localizar()
            Else
                txt_Empresa.Text = Codigo_Empresa
                txt_Filial.Text = Codigo_Filial

                If IsNumeric(txt_Empresa.Text) = True Then
                    lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text)
                End If
                If IsNumeric(txt_Filial.Text) = True Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text)
                End If
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Empresa"
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.")
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Every typed character is replaced by the result of Numeros for its code. The branch
        ' field uses the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The lookup key opens the same company search as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Skips the lookup when the text equals txt_DescCampo. An unknown numeric code sets an error
    ''' and cancels validation, which keeps focus in the field. A non-numeric value sets an error
    ''' but lets focus leave, so Gravar's error check stops the save later. A valid code fills the
    ''' description and clears the error by setting an empty message.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."

                Application.DoEvents()

                ' A separate recordset is opened, closed and released on each validation, so
                ' TbConfiguracao_Pedidos is never disturbed.
                Dim Rst_Tabela As New Recordset

                With Rst_Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Dim Ln As String = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Ln)

                    Ln = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_Tabela = Nothing
            Else
                lbl_Empresa.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Filial"
    ''' <summary>
    ''' The same focus helpers are used here as for the company field, but wrapped in error
    ''' handling.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            Call ComFocus(Me, txt_Filial, "Código da Filial.")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            Call SemFocus(Me, txt_Filial)

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The empty check runs before the txt_DescCampo comparison, so an empty branch is always
    ''' flagged, even when the remembered text is also empty. The remaining logic follows the
    ''' company field's pattern.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                Application.DoEvents()

                Dim Rst_Tabela As New Recordset

                With Rst_Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    ' The branch is looked up under the company typed in txt_Empresa, or the
                    ' session's Codigo_Empresa when none is typed.
                    Dim Ln As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & IIf(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, Codigo_Empresa)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Ln)

                    Ln = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_Tabela = Nothing
            Else
                lbl_Filial.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before the branch search opens.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial")

        Catch Except As Exception
            Call Trata_Erros(Except.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Histórico Alterações"
    ''' <summary>
    ''' The change history can only be opened for a saved record, because an unsaved one has no
    ''' numeric code.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub
#End Region

End Class
