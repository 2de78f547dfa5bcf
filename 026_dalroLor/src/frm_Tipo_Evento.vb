''' <summary>
''' Maintains the records of TBL_TIPO_EVENTOS: a description, an optional observation, and three
''' combo selections saved as their indexes. Toolbar buttons do not act directly. Each one sends its
''' shortcut key through SendKeys, so every action passes through frm_Tipo_Evento_KeyDown, which
''' dispatches to Novo, Gravar, Localizar, Alterar, Excluir or Cancelar. Three pieces of state are
''' shared across the form: TbTipo holds the row being shown and is reused for writing, TbPermissoes
''' holds the user's rights for this form, and a numeric lbl_Cod.Text marks a saved record while a
''' non-numeric one marks a new record. A disabled btn_Editar is read throughout as "the form is in
''' insert or edit mode". The Load handler must run first, because it fills TbPermissoes and gives
''' TbTipo its connection.
''' </summary>
Public Class frm_Tipo_Evento
    ''' <summary>
    ''' TbTipo stays open between calls, so Gravar updates the same row that Localizar loaded.
    ''' TbPermissoes is filled once in Load, and its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are
    ''' read by Controla_Botoes, FormClosing, KeyDown and txt_OBS_KeyDown.
    ''' </summary>
    Private TbTipo As New ADODB.Recordset, TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' These are screen snapshots used for change logging. A length of 1, which is what ReDim (0)
    ''' leaves, means "no previous snapshot". Controla_Botoes(4) writes the log entry only when the
    ''' previous snapshot is longer than that.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Loads this user's permission row for this form into TbPermissoes and marks the caption as
    ''' read-only when all three rights are False. No value is ever assigned to the function's
    ''' return, so it returns 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' The status text is set before DoEvents so that the label repaints before the
            ' database call blocks the UI thread. The same pattern is repeated before every slow
            ' step in this form.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim SQL_Permissao As String

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor lets ADO report RecordCount and keeps the row available
                ' after it is fetched.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The row is chosen by the form's Name property and the logged-in user's code, so
                ' renaming the form changes which permission row is found.
                SQL_Permissao = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                    "WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                    "AND (CD_CODUSUARIO = " & CStr(Codigo_Usuario) & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL_Permissao)
                SQL_Permissao = ""

                ' If the query returns no row, reading the fields at EOF raises an error. The
                ' Catch hands it to Trata_Erros and the caption is left unchanged.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With
        Catch ex As Exception
            ' Every handler reports errors the same way: the exception message, the current
            ' method's name found through reflection, and the form name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Button images come from the main form's shared ImageList by fixed index. If the list is
    ''' shorter than index 96, Item throws and the Catch stops at that point, so buttons later in
    ''' the sequence keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' Carrega as imagens dos botões com o devido tratamento de excessão
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the mode: 1 is a new blank record, 3 is editing a loaded record, and 4 is
    ''' viewing a record just loaded. Any other value matches no Case and only resets the status
    ''' text. The permission check runs before the mode and overrides it.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Caso o usuário não tenha acesso + nada será HABILITADO
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                ' With none of the three rights, every mode ends here with fields disabled and the
                ' four data buttons off. In that case btn_Cancelar is left as it was and the
                ' snapshots are not touched, so no change log is written.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 ' Usuário cliclou no botão NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled in new mode because, when lbl_Cod is not numeric,
                            ' Excluir asks "Cancelar Cadastro?" and clears the form. It acts as a
                            ' discard button here.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots shrink to one element, so the Controla_Botoes(4) that
                        ' follows the first save of this new record skips logging. An insert is
                        ' therefore not recorded as a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        ' Turning btn_Editar off is the signal, read elsewhere, that the screen
                        ' may hold unsaved data.
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The value from Busca_MaxItem is only displayed. Gravar never writes
                        ' txt_Codigo, and the saved key is read back with Busca_Identity after the
                        ' insert.
                        txt_Codigo.Text = Busca_MaxItem("CD_TIPO_EVENTOS", "TBL_TIPO_EVENTOS", "")

                        ' The selected index itself is what gets stored, so these defaults save 1
                        ' in each X_GERAR flag unless the user changes them. The order of items in
                        ' each combo defines the stored values.
                        cmb_Gera_Pedido.SelectedIndex = 1
                        cmb_Gera_Orcamento.SelectedIndex = 1
                        cmb_Gera_Ordem_Servico.SelectedIndex = 1

                        frm_Principal.ErrorProvider.Clear()

                    ' If the user lacks X_ALTERAR, nothing changes and the buttons keep the state
                    ' Case 4 gave them. That state already had Editar disabled for such users.
                    Case 3 ' Click o Botão Alterar

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Somente habilita o botão excluir caso o usuário tenha permissão
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4
                        ' View mode follows each successful Localizar. The fields are locked again
                        ' and New/Edit are offered according to the user's rights.
                        Call Habilita_Campo(2, Me)

                        ' Somente habilita o botão Novo caso o usuário tenha permissão
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        ' Somente habilita o botão Alterar caso o usuário tenha permissão
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' This is the logging path. Take a snapshot of the freshly loaded screen,
                        ' compare it with the snapshot from the previous load when one exists,
                        ' then keep the new one as the baseline. For example, after editing record
                        ' 5 and saving, Gravar calls Localizar, and that reload sends both
                        ' snapshots and code 5 to Grava_Vetor_Dados_Tela.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_EVENTOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Alterar can be reached from the keyboard shortcut, so it repeats the button's enabled state
    ''' as its own guard.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            ' Setting the mode to 3 unlocks the fields. Focus is then placed on the description,
            ' if it is editable.
            Call Controla_Botoes(3)

            If txt_Tipo.Enabled = True Then
                txt_Tipo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, edits are discarded by reloading it from the database; Codigo_Pesquisado
    ''' must be set first, because Localizar reads it and exits on 0. For an unsaved record, the
    ''' form is cleared back into new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Excluir has two meanings. On a saved record it deletes the row. On an unsaved one it only
    ''' discards the entry after asking the user.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Se está Alterando um Registro então seu código está preenchido
            If IsNumeric(lbl_Cod.Text) = True Then

                ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not
                ' delete.
                If MsgBox("Confirma Excluir o Tipo de Evento : " & txt_Tipo.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' The row is deleted by the code shown in lbl_Cod, not by anything held in TbTipo.
                Call Deleta_Dados("TBL_TIPO_EVENTOS", "(CD_TIPO_EVENTOS = " & lbl_Cod.Text & ")")

            Else ' Caso Contrário então é Inserção de Dados

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Novo(2) skips the save prompt used by Novo(0) and closes TbTipo, so the next Gravar
            ' opens a fresh recordset instead of writing to the deleted row.
            Call Novo(2)

            If txt_Tipo.Enabled = True Then
                txt_Tipo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the screen into TbTipo, either by inserting or by updating the loaded row, and then
    ''' reloads the record through Localizar so the screen, mode and change log are refreshed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The queued TAB is processed by the DoEvents below. This moves focus out of the
            ' current control so that its Validating handler can flag errors before
            ' Verifica_ErrorProvider checks them.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The empty-description check is repeated here because txt_Tipo_Validating exits when
            ' the text equals txt_DescCampo. An empty field that was never edited would otherwise
            ' pass.
            If Trim(txt_Tipo.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Descrição da Tipo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Verifica se o ErrorProvider encontrou algum Erro na Validação.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Loading_Inicia(False)

                With TbTipo

                    ' A closed TbTipo, as on first use or after Novo(2) or Excluir, is opened on
                    ' the table filtered to key 0 and serves as the base for AddNew. When it is
                    ' still open from Localizar, the insert or update goes through that recordset.
                    If .State = ADODB.ObjectStateEnum.adStateClosed Then
                        Dim SQL_Tabela As String

                        SQL_Tabela = "SELECT CD_TIPO_EVENTOS, CD_USUARIO, CD_USUARIOAT, DS_TIPO_EVENTOS, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, X_GERAR_PEDIDO, X_GERAR_ORCAMENTO, " & _
                        " X_GERAR_ORDEM_SERVICO FROM DBO.TBL_TIPO_EVENTOS WHERE (CD_TIPO_EVENTOS = 0)"

                        ' No connection is passed to Open; it relies on the ActiveConnection that
                        ' Load assigned. Calling Gravar before Load would therefore fail.
                        .Open(SQL_Tabela, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        SQL_Tabela = ""
                    End If

                    ' A non-numeric lbl_Cod means a new record. The creator and creation time are
                    ' set only on insert, so they are preserved on later updates.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .AddNew()

                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)

                    End If

                    ' The fields set below are written on every save, both insert and update.
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    .Fields("DS_TIPO_EVENTOS").Value = txt_Tipo.Text

                    ' A blank or whitespace-only observation is stored as NULL, not as an empty
                    ' string.
                    If Trim(txt_OBS.Text) <> "" Then
                        .Fields("DS_OBS").Value = txt_OBS.Text
                    Else
                        .Fields("DS_OBS").Value = System.DBNull.Value
                    End If

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    ' The combos' SelectedIndex values are stored as is. A combo with no selection
                    ' would store -1.
                    .Fields("X_GERAR_PEDIDO").Value = cmb_Gera_Pedido.SelectedIndex
                    .Fields("X_GERAR_ORCAMENTO").Value = cmb_Gera_Orcamento.SelectedIndex
                    .Fields("X_GERAR_ORDEM_SERVICO").Value = cmb_Gera_Ordem_Servico.SelectedIndex

                    .Update()
                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' After an insert, the new key is fetched with Busca_Identity and becomes lbl_Cod.
                ' The reload that follows then shows the record and switches to view mode.
                If Not IsNumeric(lbl_Cod.Text) Then
                    lbl_Cod.Text = CStr(Busca_Identity("TBL_TIPO_EVENTOS"))
                End If

                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                Call Localizar()

                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            ' State 1 is the open state. Pending changes are cancelled only when the recordset
            ' sits on a row, so a half-filled AddNew is not carried into the next Gravar.
            If TbTipo.State = 1 AndAlso Not TbTipo.BOF AndAlso Not TbTipo.EOF Then TbTipo.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado, which acts as a shared input set by the
    ''' caller. A value of 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast(Me) runs before the fields are filled, so any field the query returns as
            ' NULL keeps whatever value that call left in it.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbTipo

                ' An ADO recordset cannot be reopened while it is open, so it is closed first.
                If .State = 1 Then
                    .Close()
                End If

                Dim SQL_Tabela As String

                SQL_Tabela = "SELECT CD_TIPO_EVENTOS, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, " & _
                "DS_LOGINAT, DS_TIPO_EVENTOS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, " & _
                " X_GERAR_PEDIDO, X_GERAR_ORCAMENTO,  X_GERAR_ORDEM_SERVICO " & _
                "FROM DBO.SEL_TIPO_EVENTOS " & _
                "WHERE (CD_TIPO_EVENTOS = " & Codigo_Pesquisado & ")"

                ' Codigo_Pesquisado is reset right after the query, so a later call does not
                ' reload the same code by mistake. If no row matches, reading the fields at EOF
                ' raises an error that the Catch reports, and the screen is left partly filled.
                .Open(SQL_Tabela, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                SQL_Tabela = ""

                ' lbl_Cod holds the key that drives the insert-or-update decision. txt_Codigo
                ' shows it in the search field.
                If IsNumeric(.Fields("CD_TIPO_EVENTOS").Value) Then lbl_Cod.Text = .Fields("CD_TIPO_EVENTOS").Value
                If IsNumeric(.Fields("CD_TIPO_EVENTOS").Value) Then txt_Codigo.Text = .Fields("CD_TIPO_EVENTOS").Value

                If Not IsDBNull(.Fields("DS_TIPO_EVENTOS").Value) Then
                    txt_Tipo.Text = .Fields("DS_TIPO_EVENTOS").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                ' Convert.ToInt32 throws on a NULL flag. The error goes to the Catch, and the
                ' remaining fields and the switch to view mode are skipped.
                cmb_Gera_Pedido.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_PEDIDO").Value)
                cmb_Gera_Orcamento.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_ORCAMENTO").Value)
                cmb_Gera_Ordem_Servico.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_ORDEM_SERVICO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With

            ' Guarda o último valor a ser comparado.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' txt_DescCampo has just been set to the focused control's text, which is the baseline
            ' the Validating handlers compare against to skip unchanged input. The screen then
            ' enters view mode, which also writes the change log.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the user, the Load handler or the code search. It respects btn_Novo and
    ''' offers to save pending edits first. Comando 2 comes from Excluir and only closes TbTipo.
    ''' Both paths end by clearing the form into new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                If btn_Editar.Enabled = False Then
                    ' The save is offered only when btn_Editar is disabled, that is, when the
                    ' screen may hold unsaved data.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbTipo.State = 1 Then TbTipo.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Close-time checks apply only to users with the edit right; ADO field names are not
    ''' case-sensitive, so X_Alterar is the same field. For example, answering Yes with an empty
    ''' description makes Gravar flag txt_Tipo and exit. Verifica_ErrorProvider then returns True,
    ''' e.Cancel becomes True, and the form stays open. Answering No clears the marks, so the close
    ''' goes ahead.
    ''' </summary>
    Private Sub frm_Tipo_Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel is the default button, so Enter on this prompt keeps the form
                            ' open.
                            e.Cancel = True
                            Exit Sub 'Retorna ao Form

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select
                End If

                ' This runs after both Yes and No, so the close depends on whether any error mark
                ' remains after the answer.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This is the single dispatcher for all actions, since every toolbar button sends its key here
    ''' through SendKeys. Each shortcut matches only when Shift is not held. e.Handled is left
    ''' False, so the key continues to normal processing.
    ''' </summary>
    Private Sub frm_Tipo_Evento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Tecla = NOVO, incluir
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)

                If txt_Tipo.Enabled = True Then
                    txt_Tipo.Focus()
                End If

                Exit Sub
            End If

            ' Tecla = SALVAR
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)

                Exit Sub
            End If

            ' PESQUISAR
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before opening the search, a user with the edit right who is in edit mode is
                ' offered a save, when Verifica_Localizar agrees for the current code.
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_TIPO_EVENTOS", "CD_TIPO_EVENTOS", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Pending error marks block the search, so an invalid screen is not replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome tells the shared search form which list to show. Localizar then loads
                ' whatever code was left in Codigo_Pesquisado, and a 0 loads nothing.
                frm_Nome = Me.Name & "_Tipo"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Evento", False, False)
                Call Localizar()

                Exit Sub
            End If

            ' IMPRIMIR
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Exit Sub
            End If
            ' Tecla = Alterar / EDITAR
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            ' Tecla = EXCLUIR
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            ' Tecla = Cancelar
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Tipo.Enabled = True Then
                    txt_Tipo.Focus()
                End If

                Call Cancelar()
                Exit Sub
            End If

            ' Teclas de Atalho para InfoTab
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The table and its view are passed together so the information dialog can
                ' describe both.
                Call Informacao_Tabelas(Me, "TBL_TIPO_EVENTOS", "SEL_TIPO_EVENTOS")
                Exit Sub
            End If

            ' Teclas de atalho para SAIR
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                ' Close() raises FormClosing, so the unsaved-data prompt also applies to the exit
                ' key.
                Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab with the event, so Enter is handled as
    ''' field navigation.
    ''' </summary>
    Private Sub frm_Tipo_Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            'Seta TAB quando aperta a Enter
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions must be loaded before anything reads TbPermissoes, and TbTipo
    ''' needs its connection before Novo(0) or any Gravar or Localizar opens it without one.
    ''' </summary>
    Private Sub frm_Tipo_Evento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Carrega as permissões de acesso do usuário para este Formulário
            Call Get_Permissao_Usuario(TbPermissoes, Me)


            ' Carrega Dicas do Menu
            Call Dicas_BarraMenu(Me, bar_Menu)

            ' Carrega as figuras nos botões
            Call Carrega_Imagens()

            ' Carrega padrões de Tela
            Call Carrega_Configuracoes_Formulario(Me)

            ' Cria Nome do Controle que terá o foco ao entrar e sair
            Call Cria_TxtFoco(Me)

            With TbTipo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The form always opens in new-record mode with a suggested code.
            Call Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history opens only for a saved record. frm_Nome passes this form's name to the
    ''' log form.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' ComFocus and SemFocus are paired on entering and leaving each field, with the hint text
    ''' given here.
    ''' </summary>
    Private Sub txt_Codigo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is replaced by the result of Numeros for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' The code box is for searching only. A typed code is checked in the table, loaded if it
    ''' exists, and otherwise the form is reset to a new record. Unchanged text and an inactive form
    ''' skip the search.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Caso o texto não tenha mudado então sai fora!
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            ' Verifica se o formulário está ativo, caso contrário sai fora!
            If Verifica_Formulario_Ativo(Me) = False Then Exit Sub

            ' Non-numeric text, including an empty box, skips the lookup and only resets the
            ' status.
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbPesquisaCodigo As New ADODB.Recordset, SQL_sit As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbPesquisaCodigo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL_sit = "SELECT CD_TIPO_EVENTOS FROM DBO.TBL_TIPO_EVENTOS WHERE (CD_TIPO_EVENTOS = " & txt_Codigo.Text & ")"
                    ' A separate short-lived recordset is used so that TbTipo, which may hold the
                    ' row being edited, is not disturbed.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisaCodigo, SQL_sit)
                    SQL_sit = ""
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_TIPO_EVENTOS").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Tipo.Enabled = True Then
                            txt_Tipo.Focus()
                        End If
                        txt_Codigo.Text = ""
                        ' Novo(0) may first ask whether to save the screen's pending data.
                        Call Novo(0)
                    End If
                    .Close()
                End With

                ' The lookup recordset is closed and released on every search.
                TbPesquisaCodigo = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tipo.GotFocus
        Try
            Call ComFocus(Me, txt_Tipo, "Descrição do Tipo. de Evento", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo.KeyPress
        ' Each typed character is passed through Letras and replaced with the result.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Tipo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tipo.LostFocus
        Try
            Call SemFocus(Me, txt_Tipo, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unchanged text is skipped. Otherwise the error mark is set for an empty description, and
    ''' Provider_Erro is called with an empty message when text is present.
    ''' </summary>
    Private Sub txt_Tipo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating
        Try
            If txt_Tipo.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Tipo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Descrição do Tipo de Evento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Ctrl+Enter is passed through untouched. A plain Enter is suppressed and used to save.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Return Then
                e.SuppressKeyPress = True
                ' Caso o Controle seja permitir quebra de Linha então salva o registro.

                'Se Puder Gravar
                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then ' Caso o usuário tenha permissão
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Every button below forwards its action as the matching shortcut key, so buttons and
            ' keyboard share the same KeyDown path and guards.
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

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the search key is sent, so the search form can tell which
            ' form called it.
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

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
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

End Class
