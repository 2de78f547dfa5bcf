' Maintains boleto wallet records, each keyed by the pair of wallet code and bank number, through
' a single-record form that can create, edit, save, delete, search, print and show change history.
' Except the change-history button, each toolbar button only sends its configured shortcut key, so
' the actions run through the KeyDown handler, which calls Novo, Gravar, Localizar, Excluir,
' Alterar, Cancelar or Relatorio. These methods share three things: one ADODB recordset for
' reading and writing the row, a permissions recordset loaded at startup, and the global
' Codigo_Pesquisado that tells Localizar which code to load. When Localizar finds the row it ends
' in Controla_Botoes(4), which sets view-mode buttons and hands before/after screen snapshots to
' Grava_Vetor_Dados_Tela, while Novo ends in Controla_Botoes(1). The bank number is derived from
' the bank combo by Verifica_Tipo_Boleto, and Localizar, Gravar and Excluir all filter on the bank
' number currently in ed_NrBanco.
Imports dalroLor.ConexaoBd
Imports dalroLor.Variaveis
Imports dalroLor.Procedures
Imports dalroLor.Funcoes

Public Class frm_Financeiro_Boletos_Carteira

    Public txt_Cd_Item As New System.Windows.Forms.TextBox
    ''' <summary>
    ''' Supplies the list bound to cmb_Boleto at load; the order of its items is what the position
    ''' cases in Verifica_Tipo_Boleto depend on.
    ''' </summary>
    Private Lista_De_Bancos As New FactoryBancos
    ''' <summary>
    ''' Shared recordset for the wallet row: Localizar opens it on the SEL_ source, Gravar opens or
    ''' reopens it on the table to add or update, and Novo(2) and FormClosed close it.
    ''' </summary>
    Private TbBoleto_Carteira As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the logged user, filled at load; its X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR flags gate buttons and save prompts, so it must be open before
    ''' Controla_Botoes, Relatorio, FormClosing or KeyDown read it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values taken each time a record is displayed in view mode; ReDim to
    ''' index 0 leaves a one-element array that stands for "no snapshot".
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous display of the record; Controla_Botoes(4) compares it with the
    ''' current one only when it holds more than one element, so it is reset whenever a new entry
    ''' starts or a different record is about to be loaded.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

#Region "Código do Formulário"
#Region "Privadas"
    ''' <summary>
    ''' Reads the permission row for this form name and the logged user code into TbPermissoes, then
    ''' appends a read-only suffix to the caption when the include, delete and alter flags are all
    ''' false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim Sql_String As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" & _
                " WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
                "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql_String)
                Sql_String = String.Empty
                ' Only the all-false case counts as read-only; any single true flag keeps the
                ' normal caption.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by position in the main form's shared image list, so these indexes
    ''' must match that list's order; a position beyond the list raises and is reported through
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a form state: 1 for a new entry, 3 for editing the shown record,
    ''' 4 for viewing a loaded record; any other value leaves the controls as they are. A user with
    ''' none of the three permissions gets read-only fields and no write buttons whatever the
    ''' command. Modes 1 and 3 disable btn_Editar, and mode 4 enables it only with alter permission,
    ''' so elsewhere btn_Editar.Enabled = False is read as an unsaved entry or edit in progress.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                 TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo is called with 1 where the user may write and with 2 where the
                ' form must stay read-only.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In new-entry mode the delete button works as "cancel this entry" (see
                        ' Excluir), so it follows the include right together with the save button.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Starting a new entry discards both snapshots, so the first display after
                        ' saving it is not compared with whatever record was shown before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Refreshes the bank number from the combo and sets whether the
                        ' special-code field is enabled for the selected position.
                        Call Verifica_Tipo_Boleto()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission mode 3 changes nothing and the form simply
                        ' stays in view mode.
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
                            Call Verifica_Tipo_Boleto()
                        End If
                    Case 4
                        ' View mode makes the fields read-only; writing is re-enabled only through
                        ' Alterar or Novo.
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
                        ' Example: the first display after a search leaves Vetor_Dados_Anterior at
                        ' one element, so nothing is written and this snapshot becomes the
                        ' baseline; after an edit is saved, Gravar's reload comes back here with
                        ' that baseline and, if it holds more than one element, both arrays go to
                        ' Grava_Vetor_Dados_Tela for this table and the shown code.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_BOLETOS_CARTEIRAS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next display of the
                        ' same record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the shown wallet. An unsaved new entry is saved first, and printing stops if that
    ''' save left no numeric code; an existing record in edit mode is offered for saving. The filter
    ''' is built from txt_Codigo.Text only after any save has run.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(txt_Codigo.Text) = False Then
                Call Gravar(0)
                If IsNumeric(txt_Codigo.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' Ds_Formula_Relatorio is a module-level value set here just before Centra_Relatorio
            ' is called.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The filter uses CD_CARTEIRA only; example: code 12 gives
            ' {SEL_FINANCEIRO_BOLETOS_CARTEIRAS.CD_CARTEIRA} = 12, which matches code 12 under
            ' every bank number.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_BOLETOS_CARTEIRAS.CD_CARTEIRA} = " & txt_Codigo.Text
            Centra_Relatorio("rel_Boletos_Carteira.lay", "RELAÇÃO DE CARTEIRA DE BOLETOS CADASTRADAS.", "Relatório de Carteira de Boletos Cadastradas")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only while the edit button is enabled, that is a record is shown in view
    ''' mode and the user has alter permission.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            ' Focus goes to the name field only if Habilita_Campo left it enabled; focusing a
            ' disabled control would do nothing useful.
            If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes. A record with a numeric code is reloaded through Localizar, which
    ''' also filters on the bank number now in ed_NrBanco. An entry without one is cleared and
    ''' restarted as a new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txt_Codigo.Text) Then
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the shown wallet or abandons an unsaved entry, then resets the form to a new entry
    ''' with Novo(2), which also closes the shared recordset. Deletion is refused while
    ''' ExisteConvenioCarteira reports the code and bank pair as linked to a convênio, and both
    ''' confirmation boxes default to No.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(txt_Codigo.Text) Then
                If ExisteConvenioCarteira(txt_Codigo.Text, ed_NrBanco.Text) Then
                    MsgBox("Atenção, não é possível excluir a carteira devido ela estar vinculada à um convênio.", MsgBoxStyle.Information, My.Application.Info.Title)
                    ' Returns before Novo(2), so the linked record stays on screen unchanged.
                    Exit Sub
                Else
                    If MsgBox("Confirma Exclusão da Carteira : " & txt_Carteira.Text & " ?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    Else
                        Loading_Inicia(False)
                        ' Both key parts are matched, with quotes in the bank text doubled for the
                        ' SQL literal; example: code 7 with bank 041 deletes only the row where
                        ' CD_CARTEIRA = 7 AND NR_BANCO = '041'.
                        Deleta_Dados("TBL_FINANCEIRO_BOLETOS_CARTEIRAS", "(CD_CARTEIRA = " & txt_Codigo.Text & ") AND (NR_BANCO = '" & Replace(ed_NrBanco.Text, "'", "''") & "')")
                    End If
                End If
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            Call Novo(2)
            If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form and writes it to TBL_FINANCEIRO_BOLETOS_CARTEIRAS, inserting when no row
    ''' has this code and bank number and updating that row otherwise, then reloads it through
    ''' Localizar. Only that reload switches the form to view mode, so callers detect a failed save
    ''' by btn_Salvar still being enabled (Novo) or by txt_Codigo still not being numeric
    ''' (Relatorio).
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' The queued Tab leaves the current control once messages are pumped, as the DoEvents
            ' below does, so its Validating handler can set or clear its error mark before the
            ' checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Each failed check marks its control on the shared ErrorProvider;
            ' Verifica_ErrorProvider then decides from the marks on this form, including any set
            ' earlier by Validating handlers, whether saving can go on.
            If IsNumeric(txt_Codigo.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Código da Carteira é Obrigatório.")
            If Trim(txt_Carteira.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nome da Carteira é Obrigatório.")
            If IsNumeric(ed_NrBanco.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "Número do Banco no Bacen é Obrigatório.")
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()
                Loading_Inicia(False)
                Dim Sql_String As String
                With TbBoleto_Carteira
                    ' State 0 means closed: a query on code 0 opens the table with its columns so
                    ' AddNew has a field list when no row was loaded yet.
                    If .State = 0 Then
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        Sql_String = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_CARTEIRAS WHERE (CD_CARTEIRA = 0)"
                        .Open(Sql_String, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Sql_String = String.Empty
                    End If
                    ' The key is the pair of code and bank number; example: code 5 stored under
                    ' bank 237 but typed with 041 counts 0, so a second row for code 5 is added,
                    ' while typed with 237 it counts 1 and that row is reopened for update.
                    If Busca_Count("TBL_FINANCEIRO_BOLETOS_CARTEIRAS", "CD_CARTEIRA = " & txt_Codigo.Text & " AND (NR_BANCO = '" & Replace(ed_NrBanco.Text, "'", "''") & "')") <= 0 Then
                        .AddNew()
                        ' The creator column CD_USUARIO is set only on insert, while CD_USUARIOAT
                        ' below is set on every save.
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    Else
                        .Close()
                        ' Reopens on the table itself, with a pessimistic lock, so the field
                        ' assignments below land on the existing row.
                        Sql_String = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_CARTEIRAS WHERE CD_CARTEIRA = " & txt_Codigo.Text & " AND (NR_BANCO = '" & Replace(ed_NrBanco.Text, "'", "''") & "')"
                        .Open(Sql_String, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Sql_String = String.Empty
                    End If
                    .Fields("CD_CARTEIRA").Value = txt_Codigo.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DS_CARTEIRA").Value = txt_Carteira.Text
                    .Fields("NR_BANCO").Value = ed_NrBanco.Text
                    ' The update timestamp comes from the database server through
                    ' Busca_DataHora_Servidor, not the local clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    ' Blank or all-space optional fields are stored as NULL rather than as empty
                    ' strings; Localizar turns NULL back into an empty box.
                    If Trim(txt_Abreviatura.Text) <> "" Then
                        .Fields("DS_ABREVIACAO").Value = txt_Abreviatura.Text
                    Else
                        .Fields("DS_ABREVIACAO").Value = DBNull.Value
                    End If
                    If Trim(txt_Codigo_Especial.Text) <> "" Then
                        .Fields("CD_CARTEIRA_ESPECIAL").Value = txt_Codigo_Especial.Text
                    Else
                        .Fields("CD_CARTEIRA_ESPECIAL").Value = DBNull.Value
                    End If
                    .Update()
                End With
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                ' Reloading through Localizar refreshes the audit labels and calls
                ' Controla_Botoes(4), which disables btn_Salvar.
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
                frm_Principal.st_Status.Text = "Pronto."
            End If
            Exit Sub
        Catch ex As Exception
            ' CancelUpdate is attempted only on an open recordset positioned on a row, so a
            ' pending AddNew or edit does not remain in the shared recordset after an error.
            If TbBoleto_Carteira.State = 1 AndAlso Not TbBoleto_Carteira.BOF AndAlso Not TbBoleto_Carteira.EOF Then TbBoleto_Carteira.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the wallet whose code is in the global Codigo_Pesquisado and whose bank number is the
    ''' text in ed_NrBanco, fills fields and audit labels, and switches to view mode. A negative
    ''' code returns at once, while zero still runs the query. When no row matches, the form and
    ''' buttons keep their current state and only the wait indicator is closed.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado < 0 Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbBoleto_Carteira
                Dim Sql_String As String = ""
                ' The shared recordset may still be open from an earlier load or save and must be
                ' closed before it is reopened.
                If .State = 1 Then .Close()
                Sql_String = "SELECT * FROM DBO.SEL_FINANCEIRO_BOLETOS_CARTEIRAS WHERE (CD_CARTEIRA = " & Codigo_Pesquisado & ") AND (NR_BANCO = '" & Replace(ed_NrBanco.Text, "'", "''") & "')"
                .Open(Sql_String, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The shared code is cleared right after the query, so the next caller must set it
                ' again; Shown and the search path test it for a value above 0.
                Codigo_Pesquisado = 0
                Sql_String = String.Empty
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                Else
                    ' Only ed_NrBanco receives the stored bank number; the combo selection is left
                    ' as it was.
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Codigo.Text = .Fields("CD_CARTEIRA").Value
                    If IsNumeric(.Fields("NR_BANCO").Value) Then ed_NrBanco.Text = .Fields("NR_BANCO").Value
                    If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then txt_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    ' NULL optional columns clear their boxes so values from a previously shown
                    ' record do not stay on screen.
                    If IsDBNull(.Fields("DS_ABREVIACAO").Value) = False Then
                        txt_Abreviatura.Text = .Fields("DS_ABREVIACAO").Value
                    Else
                        txt_Abreviatura.Text = ""
                    End If
                    If IsDBNull(.Fields("CD_CARTEIRA_ESPECIAL").Value) = False Then
                        txt_Codigo_Especial.Text = .Fields("CD_CARTEIRA_ESPECIAL").Value
                    Else
                        txt_Codigo_Especial.Text = ""
                    End If
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    ' Creator and last-editor logins come from the SEL_ source and are only
                    ' written to the labels when present.
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If
                End If
            End With
            ' The focused control's text is recorded so that its Validating handler, which exits
            ' when the text equals txt_DescCampo, treats the loaded value as unchanged.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form with Type_Cast and enters new-entry mode. Comando 0 is the user action: it
    ''' needs btn_Novo enabled and, while an entry or edit is unsaved, offers to save and stays put
    ''' if the save failed. Comando 2 comes from Excluir and closes the shared recordset so Gravar
    ''' opens it afresh on the table. Load also calls Novo(0).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        ' A failed save leaves btn_Salvar enabled, and that keeps the user on the
                        ' unsaved entry instead of clearing it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbBoleto_Carteira.State = 1 Then
                    TbBoleto_Carteira.Close()
                End If
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the position selected in cmb_Boleto to a three-digit bank number kept as text so
    ''' leading zeros survive, and enables the special-code label, description and box only at
    ''' positions 8 and 22, disabling them for every other listed case. Positions with no case, such
    ''' as 19 or -1 for no selection, leave both the number and the field states unchanged. Several
    ''' positions share a number: 1 and 21, 2 and 11, 9 and 23, 17 and 20. Example: position 8 sets
    ''' 041, and Localizar, Gravar and Excluir then filter on '041'.
    ''' </summary>
    Private Sub Verifica_Tipo_Boleto()
        Try
            Select Case cmb_Boleto.SelectedIndex
                Case 0 'BANCO DO BRASIL
                    ed_NrBanco.Text = "001"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 1 'BRADESCO
                    ed_NrBanco.Text = "237"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 2, 11 'CAIXA ECONOMICA e 'CAIXA ECONOMICA - SIGCB
                    ed_NrBanco.Text = "104"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 3 'HSBC
                    ed_NrBanco.Text = "399"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 4 'ITAÚ
                    ed_NrBanco.Text = "341"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 5 'SANTANDER
                    ed_NrBanco.Text = "033"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 6 'SICREDI
                    ed_NrBanco.Text = "748"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 7 'UNIBANCO
                    ed_NrBanco.Text = "409"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 8 'BANRISUL
                    ed_NrBanco.Text = "041"
                    ' The special-code field is enabled only here and at position 22; Gravar
                    ' stores it as NULL when it is left blank.
                    lab_Codigo_Especial.Enabled = True
                    lab_Codigo_Especial_Descricao.Enabled = True
                    txt_Codigo_Especial.Enabled = True
                Case 9 'SICOOB
                    ed_NrBanco.Text = "756"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 10 'REAL
                    ed_NrBanco.Text = "356"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 12 'MERCANTIL
                    ed_NrBanco.Text = "389"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 13 'SAFRA
                    ed_NrBanco.Text = "422"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 14 'CITIBANK
                    ed_NrBanco.Text = "745"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 15 'PARANÁ BANCO
                    ed_NrBanco.Text = "254"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 16 'DAYCOVAL 
                    ed_NrBanco.Text = "707"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 17 'VIACRED
                    ed_NrBanco.Text = "085"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 18 'SOFISA
                    ed_NrBanco.Text = "637"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                ' From this case on the positions carry no label; each still sets a number and
                ' disables the special-code field except position 22.
                Case 20
                    ed_NrBanco.Text = "085"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 21
                    ed_NrBanco.Text = "237"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 22
                    ed_NrBanco.Text = "004"
                    lab_Codigo_Especial.Enabled = True
                    lab_Codigo_Especial_Descricao.Enabled = True
                    txt_Codigo_Especial.Enabled = True
                Case 23
                    ed_NrBanco.Text = "756"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 24
                    ed_NrBanco.Text = "070"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 25
                    ed_NrBanco.Text = "091"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 26
                    ed_NrBanco.Text = "136"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 27
                    ed_NrBanco.Text = "084"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 28
                    ed_NrBanco.Text = "376"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 29
                    ed_NrBanco.Text = "077"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
                Case 30
                    ed_NrBanco.Text = "133"
                    lab_Codigo_Especial.Enabled = False
                    lab_Codigo_Especial_Descricao.Enabled = False
                    txt_Codigo_Especial.Enabled = False
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Form"

    ''' <summary>
    ''' Closes whichever recordsets are still open before dropping them, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Carteira_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbBoleto_Carteira.State = 1 Then TbBoleto_Carteira.Close()
            TbBoleto_Carteira = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' With alter permission and an entry or edit in progress, asks Yes/No/Cancel with Cancel as
    ''' the default. Cancel keeps the form open; Yes saves; No clears the error marks and, when the
    ''' MDI parent is closing, disposes the form directly. Without alter permission no prompt or
    ''' check is made.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Carteira_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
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
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' Runs whether or not the prompt was shown, so a save that failed validation keeps
                ' the form open while remaining error marks exist.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatcher for the form's actions: each configurable key (Cd_Novo, Cd_Salvar and the rest)
    ''' runs one action only when Shift is not held, then returns. The toolbar buttons send these
    ''' same keys, so clicks and shortcuts take one path.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift is Boolean, so comparing it with 0 means Shift is up.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Carteira.Enabled = True Then
                    txt_Carteira.Focus()
                End If
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            ' Search: an unsaved edit whose code already exists in the table is offered for saving
            ' (default No, which clears the marks); remaining error marks then stop the search.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_FINANCEIRO_BOLETOS_CARTEIRAS", "CD_CARTEIRA") = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                ' frm_Nome is set to this form's name before the search form opens; the chosen
                ' code is read back from Codigo_Pesquisado below.
                frm_Nome = Me.Name
                Me.Tag = ""
                Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Carteiras, "frm_Financeiro_Boletos_Carteira", False)
                ' A record picked in the search starts with no previous snapshot.
                If Codigo_Pesquisado > 0 Then ReDim Vetor_Dados_Anterior(0)
                ' The bank number is rebuilt from the combo before Localizar because the lookup
                ' filters on ed_NrBanco; the combo must show the record's bank for the code to be
                ' found.
                Call Verifica_Tipo_Boleto()
                Call Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            ' Focus moves to the name field first, before Cancelar reloads or clears the form.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Carteira.Enabled = True Then
                    txt_Carteira.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If
            ' Shows table information for both the table written by Gravar and the SEL_ source
            ' read by Localizar.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_BOLETOS_CARTEIRAS", "SEL_FINANCEIRO_BOLETOS_CARTEIRAS")

                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Boletos_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions are read first because Controla_Botoes and the save prompts read
    ''' TbPermissoes, the shared recordset gets its connection before any query, and the combo is
    ''' bound to the bank list before Novo(0) so Verifica_Tipo_Boleto sees its entries.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Carteira_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbBoleto_Carteira
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' IdBanco is the value member, but Verifica_Tipo_Boleto chooses the bank number by
            ' selected position, not by this value.
            cmb_Boleto.DataSource = Lista_De_Bancos.ListaDeBancos
            cmb_Boleto.DisplayMember = "NomeBanco"
            cmb_Boleto.ValueMember = "IdBanco"

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured new-record key so the click follows the same path as the shortcut in
    ''' KeyDown; the other toolbar handlers below work the same way.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou records this form as the caller before the search key is sent.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Cd_InfoTab key, which KeyDown turns into Informacao_Tabelas for the table and its
    ''' SEL_ source.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another form opened this one with frm_Nome set to CHAMOU_CADASTRO and left a positive
    ''' code in Codigo_Pesquisado, that record is loaded once the form is visible, using the bank
    ''' number that Novo(0) at load derived from the combo.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Carteira_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "TextBox"
    Private Sub txt_Carteira_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Nome da Carteira.")
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it before the box
        ' receives it.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' Text equal to txt_DescCampo is treated as unchanged, and any existing mark on the
            ' control is left as it is.
            If (txt_Carteira.Text = txt_DescCampo) Then Exit Sub
            If Trim(txt_Carteira.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "O Nome da Carteira é Obrigatório.")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrBanco_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_NrBanco.GotFocus
        Call ComFocus(Me, ed_NrBanco, "Número do Banco no Bacen (Ex.: 001).")
    End Sub

    Private Sub txt_NrBanco_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_NrBanco.LostFocus
        Call SemFocus(Me, ed_NrBanco)
    End Sub

    Private Sub txt_NrBanco_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_NrBanco.KeyPress
        ' The key's character code goes through Numeros and the result is converted back to a
        ' character, so the filter works on codes rather than on characters.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrBanco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_NrBanco.Validating
        Try
            If (ed_NrBanco.Text = txt_DescCampo) Then Exit Sub
            If Trim(ed_NrBanco.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "O Número do Banco é Obrigatório.")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código da Carteira.")
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Typing an existing code loads it at once. The check here is on CD_CARTEIRA alone, but
    ''' Localizar then also filters on the bank number in ed_NrBanco, so the record appears only if
    ''' that bank matches. The previous snapshot is reset first so the loaded record starts a fresh
    ''' baseline; a code that does not exist leaves the form unchanged.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If (txt_Codigo.Text = txt_DescCampo) Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim Tabela As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With Tabela
                    Dim Sql_String As String
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql_String = "SELECT CD_CARTEIRA FROM DBO.TBL_FINANCEIRO_BOLETOS_CARTEIRAS WHERE (CD_CARTEIRA = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Sql_String)
                    Sql_String = String.Empty
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_CARTEIRA").Value
                        ReDim Vetor_Dados_Anterior(0)
                        Call Localizar()
                    End If
                    ' The temporary recordset is closed whether or not a row was found.
                    .Close()
                    Tabela = Nothing
                End With
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every change of bank selection rewrites ed_NrBanco, in any mode, including while a saved
    ''' record is shown.
    ''' </summary>
    Private Sub cmb_Boleto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Boleto.SelectedIndexChanged
        Call Verifica_Tipo_Boleto()
    End Sub

    Private Sub txt_Abreviatura_GotFocus(sender As Object, e As EventArgs) Handles txt_Abreviatura.GotFocus
        ' This call alone passes an extra argument, 1, to ComFocus; the other fields use the
        ' three-argument form.
        Call ComFocus(Me, txt_Abreviatura, "Abrevitura da Carteira.", 1)
    End Sub
    Private Sub txt_Abreviatura_LostFocus(sender As Object, e As EventArgs) Handles txt_Abreviatura.LostFocus
        Call SemFocus(Me, txt_Abreviatura)
    End Sub
    Private Sub txt_Abreviatura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Abreviatura.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub
    ''' <summary>
    ''' Opens the change-log search only for a record with a numeric code, setting frm_Nome to this
    ''' form's name first as the search path does.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False)
        End If
    End Sub
#End Region
#End Region
End Class
