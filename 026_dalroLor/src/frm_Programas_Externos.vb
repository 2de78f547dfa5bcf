''' <summary>
''' Maintains rows in TBL_FORMULARIOS that pair a screen name and a form name with a path to an
''' external program or document, and saves every row with origin code 2. Toolbar clicks send the
''' matching shortcut key through SendKeys, so every action goes through the KeyDown handler, which
''' calls Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio. These routines share the
''' TbFormularios recordset, the lbl_Cod label (numeric only once a record exists) and the global
''' Codigo_Pesquisado, which Localizar reads and then resets to zero. Controla_Botoes sets field and
''' button states from the TbPermissoes rows that the Load handler reads, so Load must run before
''' the other routines. Its resting mode also snapshots the screen values to log changes against the
''' previous snapshot.
''' </summary>
Public Class frm_Programas_Externos
    ''' <summary>
    ''' Recordset over TBL_FORMULARIOS, or over the SEL_FORMULARIOS view after Localizar, reused by
    ''' Gravar and Localizar. Whether it is open, and which row it holds, decides whether Gravar
    ''' updates the loaded row or adds a new one. Load sets its connection and client-side cursor.
    ''' </summary>
    Private TbFormularios As New ADODB.Recordset
    ''' <summary>
    ''' Filled once in Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields
    ''' are read by Controla_Botoes, Relatorio, KeyDown and FormClosing, and those reads raise
    ''' errors, caught by Trata_Erros, if Load did not fill it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Private Caminho_Arquivo As String
    ''' <summary>
    ''' Screen snapshots for the change log. Mode 1 of Controla_Botoes shrinks both to one element.
    ''' Mode 4 fills Atual and, when Anterior holds more than one element, passes both to
    ''' Grava_Vetor_Dados_Tela before Atual becomes the new Anterior.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String
#Region "Funcoes"
    ''' <summary>
    ''' Assigns toolbar icons by fixed index from the image list shared on frm_Principal. That list
    ''' must hold at least 97 images because of index 96; otherwise the lookup throws, the error
    ''' goes to Trata_Erros and the history button gets no icon.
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
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a blank new record, 3 opens the loaded record for editing, and 4 is the
    ''' resting state after a save or a load. Any other value only changes the status text. When the
    ''' user has none of the three permissions, every mode ends with Habilita_Campo(2) and the New,
    ''' Save, Edit and Delete buttons disabled.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            ' This all-false check overrides Comando completely, so a user with no include, alter
            ' or delete rights never reaches the Select below.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' No case handles Comando 2; Novo(2) passes 1 here, and the 2 only decides whether
                ' Novo closes the recordset.
                Select Case Comando
                    Case 1 ' Novo  () () ()
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element marks that there is no baseline
                        ' yet, so the next mode 4 call records a baseline and writes no log entry.
                        ReDim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        Caminho_Arquivo = ""
                        '---------------------------------
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR this mode does nothing, and the buttons keep the state set
                    ' by the previous mode.
                    Case 3 ' Alterar Ent/Sai/Exc Can ()   ()     ()   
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
                    ' New and Edit follow X_INCLUIR and X_ALTERAR, while Save, Delete and Cancel
                    ' are turned off. Other routines test X_ALTERAR together with a disabled Edit
                    ' button to detect a record still being edited, which is why both conditions
                    ' appear there.
                    Case 4 'Gravar Ent/Sai/Exc Can   ()  ()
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
                        '---------------------------------
                        frm_Principal.ErrorProvider.Clear()
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' After Novo the previous snapshot has length 1, so the first save only
                        ' stores a baseline. When Localizar then reloads the record and calls mode
                        ' 4 again, this comparison runs if Carrega_Vetor_Dados_Tela returned more
                        ' than one element, keyed by the code in lbl_Cod.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FORMULARIOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prints only the current record. An unsaved new record is saved first, and the report is
    ''' dropped if that save did not leave a numeric code, for example because required fields were
    ''' empty.
    ''' </summary>
    Private Sub Relatorio()
        Try
            '--------------------------------------
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Gravar(0) also calls Controla_Botoes(4) and Localizar on success, so lbl_Cod
                ' holds the new code when it is checked again.
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' For a saved record still being edited, the user may save pending changes before
                ' printing; answering No prints without saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            '--------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Filter passed to the report through the shared Ds_Formula_Relatorio. With lbl_Cod
            ' "15" it becomes {SEL_FORMULARIOS.CD_FORMULARIO} = 15.
            Ds_Formula_Relatorio = "{SEL_FORMULARIOS.CD_FORMULARIO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Formularios.lay", "RELAÇÃO DE FORMULÁRIOS CADASTRADOS.", "Relatório de Formulários Cadastradas")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Edit is disabled while a record is already being edited or when X_ALTERAR is false, so this
    ''' early exit makes repeated Edit presses do nothing.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Formulario.Enabled = True Then txt_Formulario.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' With a saved record, throws away the edits by reloading the record from the database through
    ''' Codigo_Pesquisado and Localizar. With an unsaved one, calls Type_Cast and mode 1 to return
    ''' to a blank new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            '---------------------------------
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                ' Localizar acts only on a nonzero code, and IsNumeric above ensures lbl_Cod holds
                ' one.
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the saved record after a confirmation whose default button is No. For an unsaved
    ''' record it only asks whether to abandon it. Either way Novo(2) then closes the recordset and
    ''' prepares a blank record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            '-----------------------------------
            ' Excluindo o Formulário
            '-----------------------------------
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter keeps the record.
                If MsgBox("Confirma Exclusão do Formulário : " & txt_Formulario.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Loading_Inicia(False)
                ' The WHERE text is built from lbl_Cod, which IsNumeric checked above; code 15
                ' gives (CD_FORMULARIO = 15).
                Call Deleta_Dados("TBL_FORMULARIOS", "(CD_FORMULARIO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            '-----------------------------------
            Call Novo(2)
            ' Novo(2) leaves the form in mode 1, so the name field is normally enabled and
            ' receives focus for the next entry.
            If txt_Formulario.Enabled = True Then txt_Formulario.Focus()
            '*********************************
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the fields, writes the screen into TbFormularios and reloads the saved row. Every
    ''' call shown passes Comando 0, which also sets the buttons to mode 4. When validation fails it
    ''' exits with Save still enabled, and Novo reads that to tell that nothing was saved.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            '--------------------------------------------
            If btn_Salvar.Enabled = False Then Exit Sub
            '--------------------------------------------
            System.Windows.Forms.SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' These checks only add error marks; they do not clear them. The name fields are
            ' cleared by their own Validating handlers.
            If Trim(txt_Formulario.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Formulario, "Nome da Tela é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_NomeForm.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeForm, "Nome Form é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' This path field has no Validating handler, so its error is both set and cleared
            ' here.
            If Trim(txt_Formulario_Adicional.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Formulario_Adicional, "Programa Externo é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) Else Call Provider_Erro(frm_Principal.ErrorProvider, txt_Formulario_Adicional, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            '--------------------------------------------
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)
            '******************************************* TBL_FORMULARIOS *********************************************
            With TbFormularios
                Dim Ds_Strings As String = ""
                ' A closed recordset, as on the first save after Load or after Novo(2), is opened
                ' on the row with CD_FORMULARIO = 0. This gives an updatable set with the table's
                ' columns for AddNew.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Ds_Strings = "SELECT * FROM DBO.TBL_FORMULARIOS WHERE (CD_FORMULARIO = 0)"
                    .Open(Ds_Strings, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Ds_Strings = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    Ds_Strings = "SELECT * FROM DBO.TBL_FORMULARIOS WHERE (CD_FORMULARIO = 0)"
                    .Open(Ds_Strings, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Ds_Strings = String.Empty
                End If
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    ' CD_USUARIO records the creator and is set only on insert. CD_USUARIOAT, the
                    ' text fields and DT_ATUALIZACAO are overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_FORMULARIO").Value = txt_Formulario.Text
                ' Spaces are removed from the form name, so "frm Cliente Novo" is stored as
                ' "frmClienteNovo".
                .Fields("DS_NOMEFORM").Value = Replace(txt_NomeForm.Text, " ", "")
                .Fields("DS_ENDERECO_FORMULARIO").Value = txt_Formulario_Adicional.Text
                .Fields("CD_ORIGEM_FORMULARIO").Value = 2 ' Externo
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            '************************************************************************************************************************
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Comando = 0 Then Call Controla_Botoes(4)
            '---------------------------------------------------------
            ' Adicionar Menu Extra na Barra Principal.
            '---------------------------------------------------------
            Call Adicionar_Menu_Extra()
            '--------------------------------------------------------
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = TbFormularios.Fields("CD_FORMULARIO").Value
            ' After an insert, lbl_Cod has just received the CD_FORMULARIO the database produced
            ' through Update. Localizar then swaps the table recordset for the SEL_FORMULARIOS
            ' row, refreshes login names and dates on screen, and calls mode 4 again.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
            '---------------------------------
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' State 1 is adStateOpen. When the recordset sits on a row, CancelUpdate drops
            ' assignments not yet sent by Update, so the next save does not start from a
            ' half-edited row.
            If TbFormularios.State = 1 AndAlso Not TbFormularios.BOF AndAlso Not TbFormularios.EOF Then TbFormularios.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado and does nothing when it is
    ''' 0. Callers such as the search path can therefore call it unconditionally.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado <> 0 Then
                Call Type_Cast(Me)
                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                System.Windows.Forms.Application.DoEvents()
                Loading_Inicia(False)
                With TbFormularios
                    Dim Ds_Strings As String = ""
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    ' The view supplies DS_LOGIN and DS_LOGINAT for the user labels. It is opened
                    ' dynamic with pessimistic locking, and Gravar later updates this same
                    ' recordset in place.
                    Ds_Strings = "SELECT CD_FORMULARIO, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, CD_ORIGEM_FORMULARIO, CD_MODULO, DS_MODULO, DS_LOGINAT, DS_FORMULARIO, DS_NOMEFORM, " &
                                 "DS_ENDERECO_FORMULARIO, DT_CADASTRO, DT_ATUALIZACAO, DS_NOME_RELATORIO, IM_RELATORIO, X_STATUS, X_EXIBIR_GRUPO_RELATORIOS, X_CAMPO_PESQUISA, X_UTILIZA_DADOS_ADICIONAIS, DS_REGRA_OBS " &
                                 "FROM DBO.SEL_FORMULARIOS WHERE (CD_FORMULARIO = " & Codigo_Pesquisado & ")"
                    .Open(Ds_Strings, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    ' Resetting the code to 0 right after opening keeps a later Localizar call,
                    ' from Shown or after a search, from reloading the same record.
                    Codigo_Pesquisado = 0
                    Ds_Strings = String.Empty
                    '-------------- Lê os Dados dos Cadastro dos Usuários --------------------------------------
                    If IsNumeric(.Fields("CD_FORMULARIO").Value) Then lbl_Cod.Text = .Fields("CD_FORMULARIO").Value
                    If Not IsDBNull(.Fields("DS_FORMULARIO").Value) Then txt_Formulario.Text = .Fields("DS_FORMULARIO").Value
                    If Not IsDBNull(.Fields("DS_NOMEFORM").Value) Then txt_NomeForm.Text = .Fields("DS_NOMEFORM").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    If Not IsDBNull(.Fields("DS_ENDERECO_FORMULARIO").Value) Then txt_Formulario_Adicional.Text = .Fields("DS_ENDERECO_FORMULARIO").Value
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End With
                '-------------- Ajusta o Campo que Exibe a Descrição do Usuário -------------------------------
                If Me.ActiveControl IsNot Nothing Then
                    ' The Validating handlers compare against txt_DescCampo. Storing the focused
                    ' control's loaded text here lets that field lose focus without being marked
                    ' again.
                    txt_DescCampo = Me.ActiveControl.Text
                End If
                ' Mode 4 re-enables New and Edit by permission and, when a baseline snapshot
                ' exists, logs the differences for this code.
                Call Controla_Botoes(4)
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is the user's New action: it respects the New button and first offers to save
    ''' pending changes. Comando 2 comes from Excluir and closes TbFormularios, so the next Gravar
    ''' opens it fresh for AddNew. Both end with Type_Cast and mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Edit button is read as pending changes. If the user saves and Save is
                ' still enabled afterwards, the save failed validation and the new blank record is
                ' not started.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbFormularios.State = ADODB.ObjectStateEnum.adStateOpen Then TbFormularios.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            '---------------------------------
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region
#Region "Form"
    ''' <summary>
    ''' Closes both recordsets if they are open before dropping them, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Programas_Externos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbFormularios.State = ADODB.ObjectStateEnum.adStateOpen Then TbFormularios.Close()
            TbFormularios = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '--------------------------------------------
            Call Libera_Form(Me)
            '--------------------------------------------
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatcher for keyboard shortcuts and toolbar buttons, which arrive as SendKeys
    ''' keystrokes. Each branch needs Shift not held, because e.Shift = 0 compares the Boolean with
    ''' False.
    ''' </summary>
    Private Sub frm_Programas_Externos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If (e.KeyCode = Cd_Novo And e.Shift = 0) Then
                e.Handled = False
                Call Novo(0)
                If txt_Formulario.Enabled = True Then txt_Formulario.Focus()
            ElseIf (e.KeyCode = Cd_Salvar And e.Shift = 0) Then
                e.Handled = False
                Call Gravar(0)
            ElseIf (e.KeyCode = Cd_Pesquisar And e.Shift = 0) Then
                e.Handled = False
                ' Before searching, pending edits may be saved, with No as the default. Declining
                ' clears the error marks so the check below does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_FORMULARIOS", "CD_FORMULARIO") Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' Error marks left by a failed save stop the search, so the unsaved screen is not
                ' replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' frm_Nome is set to this form's name plus "_Formularios" before
                ' frm_PesqPadrao_Tres_Colunas opens. Localizar then loads whatever code the search
                ' left in Codigo_Pesquisado, or nothing when it is 0.
                frm_Nome = Me.Name & "_Formularios"
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Programas_Externos")
                Call Localizar()
            ElseIf (e.KeyCode = Cd_Imprimir And e.Shift = 0) Then
                e.Handled = False
                Call Relatorio()
            ElseIf (e.KeyCode = Cd_Editar And e.Shift = 0) Then
                e.Handled = False
                Call Alterar()
            ElseIf (e.KeyCode = Cd_Excluir And e.Shift = 0) Then
                e.Handled = False
                Call Excluir()
            ElseIf (e.KeyCode = Cd_Cancelar And e.Shift = 0) Then
                e.Handled = False
                If txt_Formulario.Enabled = True Then txt_Formulario.Focus()
                Call Cancelar()
            ElseIf (e.KeyCode = Cd_InfoTab And e.Shift = 0) Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FORMULARIOS", "SEL_FORMULARIOS")
            ElseIf (e.KeyCode = Cd_Sair And e.Shift = 0) Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Programas_Externos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opened this one with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, the form shows that record instead of the blank one Load prepared.
    ''' </summary>
    Private Sub frm_Programas_Externos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            '------------------------------------------------------------
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
                Case Else
            End Select
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions must be read before Novo(0), because Novo ends in Controla_Botoes, which reads
    ''' TbPermissoes. The connection and client-side cursor are set before any Open on
    ''' TbFormularios.
    ''' </summary>
    Private Sub frm_Programas_Externos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            TbFormularios.ActiveConnection = CnBanco
            TbFormularios.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            '-------------- Definição de Formulário ----------------------
            Call Novo(0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with X_Alterar are asked about unsaved changes, and only while Edit is disabled.
    ''' The prompt's default button is Cancel, which keeps the form open.
    ''' </summary>
    Private Sub frm_Programas_Externos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Dim Linha As String
                    Linha = Me.Text & " não salvo." & Chr(13) & "Salvar Registro?"
                    Select Case MsgBox(Linha, MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing and the user declines to save, the
                            ' form is disposed here.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case Else
                    End Select
                End If
                ' A save that failed validation leaves error marks, so this keeps the form open.
                ' After No the marks were cleared, and the close goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region
#Region "Botões"
    ''' <summary>
    ''' Sends the shortcut key that Busca_Descricao_Tecla names, wrapped in braces for SendKeys, so
    ''' the click runs through KeyDown with the same checks as the keyboard. The other toolbar
    ''' buttons below work the same way.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region
#Region "Campos de Edição"
    Private Sub txt_Formulario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Formulario.GotFocus
        Call ComFocus(Me, txt_Formulario, "Nome da Tela.")
    End Sub
    Private Sub txt_Formulario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Formulario.LostFocus
        Call SemFocus(Me, txt_Formulario)
    End Sub
    ''' <summary>
    ''' Only sets or clears the error mark and never sets e.Cancel, so focus can still leave an
    ''' empty field. Gravar refuses to save while the mark remains.
    ''' </summary>
    Private Sub txt_Formulario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Formulario.Validating
        Try
            If txt_Formulario.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Formulario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Formulario, "Nome da Tela é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Formulario, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_NomeForm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NomeForm.GotFocus
        Call ComFocus(Me, txt_NomeForm, "Nome do Form.")
    End Sub
    Private Sub txt_NomeForm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NomeForm.LostFocus
        Call SemFocus(Me, txt_NomeForm)
    End Sub
    ''' <summary>
    ''' Same rule as the screen-name field: it is skipped when the text equals txt_DescCampo, and it
    ''' only marks or clears the error.
    ''' </summary>
    Private Sub txt_NomeForm_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NomeForm.Validating
        Try
            If txt_NomeForm.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_NomeForm.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeForm, "Nome do Form é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeForm, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Acts only for a saved record, and sets frm_Nome to this form's name before opening
    ''' frm_PesqLog_Alteracoes.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
    Private Sub txt_Formulario_Adicional_GotFocus(sender As Object, e As EventArgs) Handles txt_Formulario_Adicional.GotFocus
        Call ComFocus(Me, txt_Formulario_Adicional, "Nome do Formulário Adicional.")
    End Sub
    Private Sub txt_Formulario_Adicional_LostFocus(sender As Object, e As EventArgs) Handles txt_Formulario_Adicional.LostFocus
        Call SemFocus(Me, txt_Formulario_Adicional)
    End Sub
    ''' <summary>
    ''' Any file type can be chosen, and Cancel keeps the current path. Gravar stores whatever text
    ''' the field holds in DS_ENDERECO_FORMULARIO.
    ''' </summary>
    Private Sub btn_Formulario_Adicional_Click(sender As Object, e As EventArgs) Handles btn_Formulario_Adicional.Click
        Dim dlg As New System.Windows.Forms.OpenFileDialog
        Try
            dlg.Title = "Selecione o Documento"
            dlg.Filter = "Documento (*.*) |*.*"

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_Formulario_Adicional.Text = dlg.FileName
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' An empty path makes Gravar mark the field as required on the next save.
    ''' </summary>
    Private Sub btn_Limpar_Formulario_Adicional_Click(sender As Object, e As EventArgs) Handles btn_Limpar_Formulario_Adicional.Click
        txt_Formulario_Adicional.Text = ""
    End Sub

End Class
