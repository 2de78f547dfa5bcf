''' <summary>
''' Keeps one row per service-list entry in TBL_SERVICOS_LISTA_SERVICOS: list code, description, ISS
''' rate, and an optional Lei 116 item and activity code. Most toolbar buttons only send their
''' function key through SendKeys, so toolbar clicks and keyboard shortcuts both run through the
''' KeyDown handler, which dispatches to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar and
''' Relatorio. Controla_Botoes alone switches between new-record, editing and viewing states using
''' the permission flags in TbPermissoes. Callers then read the resulting Salvar and Editar states
''' to tell whether a save succeeded or an edit is pending. TbTipo is the shared recordset that
''' Localizar fills and Gravar writes back through.
''' </summary>
Public Class frm_Materiais_Tipos_Servicos
    ''' <summary>
    ''' Recordset for the record on screen. Localizar opens it on the SEL_SERVICOS_LISTA_SERVICOS
    ''' view, or Gravar opens it on an empty table query when it is closed. Novo(2) and FormClosed
    ''' close it. It uses a client-side cursor (CursorLocation 3), so RecordCount is usable after
    ''' each open.
    ''' </summary>
    Dim TbTipo As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, filled in Load. Controla_Botoes,
    ''' Relatorio, KeyDown and FormClosing all read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields,
    ''' so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen values captured by Controla_Botoes(4) after each load. When it holds a single
    ''' element, no snapshot has been taken since the last new record.
    ''' </summary>
    Private Vetor_Dados_Atual As String() = New String(0) {}
    ''' <summary>
    ''' Snapshot from the previous load. When it has more than one element, Controla_Botoes(4)
    ''' passes it to Grava_Vetor_Dados_Tela together with the current snapshot before replacing it.
    ''' </summary>
    Private Vetor_Dados_Anterior As String() = New String(0) {}
    ''' <summary>
    ''' Code of the record last loaded by Localizar, cleared by Controla_Botoes(1). Excluir compares
    ''' txt_Codigo with it to choose between deleting a stored row and discarding an unsaved one.
    ''' </summary>
    Private Codigo_Dados_Anterior As String = ""
#Region "Processos"
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            Dim Comando As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Comando)
            Comando = String.Empty
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Each button takes a fixed index from the shared image list on frm_Principal, so the order of
    ''' images in that list must match these assignments.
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
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button states for the mode in Comando: 1 is a new record (from Novo and
    ''' Cancelar), 3 is editing (from Alterar) and 4 is a just-loaded record (from Localizar). When
    ''' the user has none of the three permissions, the form stays read-only whatever mode is asked,
    ''' and no mode-specific work (code lookup, snapshots) is done.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Any other Comando value changes nothing here apart from the status text.
                Select Case Comando
                    Case 1
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled so a record being created can be discarded.
                            ' Excluir itself chooses between delete and discard by whether
                            ' txt_Codigo holds the code of the record last loaded.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element means that the first load after
                        ' this new record is saved only takes a snapshot and records no change
                        ' history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        Codigo_Dados_Anterior = ""
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The new record's code is shown up front from Busca_MaxItem; Gravar asks
                        ' again only if the box no longer holds a number.
                        txt_Codigo.Text = Busca_MaxItem("CD_LISTA", "TBL_SERVICOS_LISTA_SERVICOS", "")
                        frm_Principal.ErrorProvider.Clear()
                        ' Called so the rate box is normalised as well, e.g. an empty rate becomes
                        ' 0 in Standard format.
                        Formata_Campos()
                    Case 3
                        ' Without X_ALTERAR the request is ignored, so the form stays in view mode
                        ' with Editar as mode 4 left it.
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Habilita_Campo(2, Me)
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        Formata_Campos()
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' Snapshot taken after the fields are filled and formatted, so it holds
                        ' exactly what the user sees. Example: load code 5, edit and save.
                        ' Localizar reloads code 5, Vetor_Dados_Anterior still holds the pre-edit
                        ' values, and both arrays go to Grava_Vetor_Dados_Tela under code 5.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_SERVICOS_LISTA_SERVICOS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next load, and the
                        ' loaded code is kept for Excluir.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        Codigo_Dados_Anterior = txt_Codigo.Text
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Forces the rate box to a number and then to the Standard named format: two decimals with
    ''' thousands separators, in the current culture. Example: "abc" first becomes 0 and then
    ''' "0.00"; "1234.5" becomes "1,234.50" in an en-US culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If IsNumeric(txt_Aliquota.Text) = False Then
                txt_Aliquota.Text = 0
            End If
            txt_Aliquota.Text = Format(txt_Aliquota.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' A record not yet saved is saved first, because the report filter needs its code in
            ' the table. If no record exists for the code afterwards, nothing is printed.
            If IsNumeric(txt_Codigo.Text) = False Then
                Gravar(0)
                If IsNumeric(txt_Codigo.Text) = False OrElse Verifica_Existe(txt_Codigo.Text, "TBL_SERVICOS_LISTA_SERVICOS", "CD_LISTA") = False Then Exit Sub
            Else
                ' For a stored record, a save is offered only while an edit is pending (Editar
                ' disabled) and the user is allowed to alter. Declining still prints the stored
                ' row, not the unsaved screen values.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' Opens the print-settings form before the report, and the record filter is set in the
            ' shared Ds_Formula_Relatorio that Centra_Relatorio reads.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SEL_SERVICOS_LISTA_SERVICOS.CD_LISTA} = " & txt_Codigo.Text
            Centra_Relatorio("rel_Materiais_Lista_Tipos_Servicos.lay", "RELAÇÃO DE LISTA DE TIPOS DE SERVIÇOS CADASTRADOS.", "Relatório de Lista de Tipos de Serviços Cadastrados", Nothing, "", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Guarding on btn_Editar.Enabled makes the keyboard shortcut obey the same permission and mode
    ''' rules as the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric code reloads that record from the database and drops unsaved edits. Otherwise the
    ''' form returns to new-record mode. If no row exists for that code, Localizar leaves the screen
    ''' as is and only refreshes the code box.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txt_Codigo.Text) = True Then
                Codigo_Pesquisado = txt_Codigo.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The guard on btn_Excluir.Enabled ties the shortcut to Controla_Botoes: Excluir is on in mode
    ''' 1 with X_INCLUIR, or in mode 3 with X_EXCLUIR.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' Deleting needs a numeric code that still equals the code last loaded. A code typed
            ' over a loaded record, or a new record's code, falls into the discard branch, so no
            ' other row can be deleted by editing the code box.
            If IsNumeric(txt_Codigo.Text) = True And txt_Codigo.Text = Codigo_Dados_Anterior Then
                ' The No button is the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Tipo Lista Serviço : " & txt_Descricao_Servico.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                Deleta_Dados("TBL_SERVICOS_LISTA_SERVICOS", "(CD_LISTA = " & txt_Codigo.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Both branches end in Novo(2), which skips the save prompt, closes TbTipo and opens a
            ' fresh new record.
            Novo(2)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates, writes the screen into TbTipo and then reloads the record through Localizar.
    ''' Localizar calls Controla_Botoes(4), which disables Salvar. Novo and Relatorio rely on that:
    ''' if Salvar is still enabled afterwards, the save did not complete. Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Returns without doing anything when saving is not allowed in the current mode, so
            ' the save shortcut is harmless in view mode.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The queued Tab is handled by the DoEvents below, so focus leaves the current box and
            ' its Validating handler runs before the required-field checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            Formata_Campos()
            ' A record whose code box was cleared still gets a code before it is written.
            If IsNumeric(txt_Codigo.Text) = False Then
                txt_Codigo.Text = Busca_MaxItem("CD_LISTA", "TBL_SERVICOS_LISTA_SERVICOS", "")
            End If
            If Trim(txt_Codigo_Lista.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_Lista, "Código da Lista Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Descricao_Servico.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao_Servico, "Nome do Tipo Lista Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Aliquota.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Aliquota, "Alíquota da Lista Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Counts errors set here and any error left by the field Validating handlers, so one
            ' outstanding error blocks the write.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbTipo
                Dim Comando_Sql As String = ""
                ' State 0 means closed, for instance after Novo(2). A query that selects no row
                ' (CD_LISTA = 0) opens an updatable recordset for AddNew, with a dynamic cursor
                ' and pessimistic lock (2, 2).
                If .State = 0 Then
                    Comando_Sql = "SELECT * FROM DBO.TBL_SERVICOS_LISTA_SERVICOS WHERE (CD_LISTA = 0)"
                    .Open(Comando_Sql, , 2, 2)
                    Comando_Sql = String.Empty
                End If
                ' For a code already in the table, the fields below are written into TbTipo's
                ' current row as Localizar left it. Only a new code adds a row and stamps the
                ' creating user.
                If Verifica_Existe(txt_Codigo.Text, "TBL_SERVICOS_LISTA_SERVICOS", "CD_LISTA", 0) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_LISTA").Value = txt_Codigo.Text
                ' CD_TIPO is the first character of the list code, e.g. "14.01" gives "1". An
                ' empty list code cannot reach here, because it fails validation above.
                .Fields("CD_TIPO").Value = Mid(txt_Codigo_Lista.Text, 1, 1)
                .Fields("DS_CODIGO_LISTA").Value = txt_Codigo_Lista.Text
                .Fields("DS_SERVICO_LISTA").Value = txt_Descricao_Servico.Text
                ' Safe to convert because Formata_Campos has just made the text numeric, e.g. "5"
                ' became "5.00" and is stored as 5.
                .Fields("NR_ALIQUOTA_ISS").Value = CDbl(txt_Aliquota.Text)

                ' Blank optional codes are stored as NULL rather than empty strings. Localizar
                ' skips NULLs when filling the boxes.
                If Trim(txt_Item_Lei116.Text) <> "" Then
                    .Fields("DS_CODIGO_ITEM_LEI_116").Value = txt_Item_Lei116.Text
                Else
                    .Fields("DS_CODIGO_ITEM_LEI_116").Value = DBNull.Value
                End If

                If Trim(txt_Codigo_Atividade.Text) <> "" Then
                    .Fields("DS_CODIGO_ATIVIDADE").Value = txt_Codigo_Atividade.Text
                Else
                    .Fields("DS_CODIGO_ATIVIDADE").Value = DBNull.Value
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' The update time comes from the database server, so every workstation stamps the
                ' same clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading through Localizar refreshes the audit labels, resets the buttons to view
            ' mode and triggers the change snapshot.
            Codigo_Pesquisado = txt_Codigo.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Discards a pending AddNew or edit so that TbTipo can be reused on the next attempt.
            ' The BOF/EOF check stops CancelUpdate from being called with no current row.
            If TbTipo.State = 1 AndAlso Not TbTipo.BOF AndAlso Not TbTipo.EOF Then TbTipo.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado. A value of 0 means nothing
    ''' was chosen, for instance when the search form was closed without a pick.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbTipo
                ' The recordset is reopened for each load, so Gravar later writes through the row
                ' of the record on screen.
                If .State = 1 Then .Close()
                Dim Comando As String = "SELECT * FROM DBO.SEL_SERVICOS_LISTA_SERVICOS WHERE (CD_LISTA = " & Codigo_Pesquisado & ")"
                .Open(Comando, , 2, 2)
                ' Reset right after the query, so a later call without a new selection does
                ' nothing instead of reloading the same code.
                Codigo_Pesquisado = 0
                Comando = String.Empty
                If .RecordCount > 0 Then
                    ' Each field is copied only when it holds a value of the expected kind, so
                    ' NULL columns do not raise conversion errors.
                    If IsNumeric(.Fields("CD_LISTA").Value) Then lbl_Cod.Text = .Fields("CD_LISTA").Value
                    If IsNumeric(.Fields("CD_LISTA").Value) Then txt_Codigo.Text = .Fields("CD_LISTA").Value
                    If IsDBNull(.Fields("DS_CODIGO_LISTA").Value) = False Then txt_Codigo_Lista.Text = .Fields("DS_CODIGO_LISTA").Value
                    If IsDBNull(.Fields("DS_SERVICO_LISTA").Value) = False Then txt_Descricao_Servico.Text = .Fields("DS_SERVICO_LISTA").Value
                    If IsDBNull(.Fields("NR_ALIQUOTA_ISS").Value) = False Then txt_Aliquota.Text = .Fields("NR_ALIQUOTA_ISS").Value

                    If IsDBNull(.Fields("DS_CODIGO_ITEM_LEI_116").Value) = False Then txt_Item_Lei116.Text = .Fields("DS_CODIGO_ITEM_LEI_116").Value
                    If IsDBNull(.Fields("DS_CODIGO_ATIVIDADE").Value) = False Then txt_Codigo_Atividade.Text = .Fields("DS_CODIGO_ATIVIDADE").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                Else
                    Loading_Fim(False)
                    txt_Codigo.Text = Busca_MaxItem("CD_LISTA", "TBL_SERVICOS_LISTA_SERVICOS", "")
                    Exit Sub
                End If
            End With
            ' Unless the form was opened from another form with the CHAMOU_CADASTRO flag, the
            ' active box's freshly loaded text is kept in txt_DescCampo. The Validating handlers
            ' skip work when a box still equals it, so leaving that box does not trigger a second
            ' lookup.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If
            Controla_Botoes(4)
            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens a blank record. Comando 0 is a user request: it obeys the Novo button and first offers
    ''' to save a pending edit. Comando 2, used after delete or discard, skips the prompt and closes
    ''' TbTipo so that Gravar reopens it empty.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' Stays on the current record when the save did not complete, because a
                        ' successful save leaves Salvar disabled through Localizar, and when
                        ' validation errors remain, so the user's input is not lost.
                        If btn_Salvar.Enabled = True Then Exit Sub
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If
            ' Single-line If nesting: TbTipo is closed only when Comando is 2 and the recordset is
            ' open (State 1).
            If Comando = 2 Then If TbTipo.State = 1 Then TbTipo.Close()
            Type_Cast(Me)
            Controla_Botoes(1)
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Formulario"
    ''' <summary>
    ''' Closes both recordsets only if open (State 1), releases them, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Tipos_Servicos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTipo.State = 1 Then TbTipo.Close()
            TbTipo = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' While an edit is pending and the user may alter records, closing asks whether to save.
    ''' Cancel keeps the form open. Yes saves. No drops the error marks and, when the MDI parent is
    ''' closing, disposes the form.
    ''' </summary>
    Private Sub frm_Materiais_Tipos_Servicos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                    End Select
                End If
                ' A failed save leaves marks in the ErrorProvider, so the form stays open. After
                ' No the marks were cleared, so closing continues.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatch point for all function keys; the toolbar buttons reach it through SendKeys.
    ''' Each branch fires only without Shift, because e.Shift compared with 0 is False when Shift is
    ''' up.
    ''' </summary>
    Private Sub frm_Materiais_Tipos_Servicos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes("X_ALTERAR").Value = True Then
                    ' When an edit is pending on a code that Verifica_Localizar accepts, a save is
                    ' offered before searching. The default is No, which clears the error marks so
                    ' the check below does not block the search.
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_SERVICOS_LISTA_SERVICOS", "CD_LISTA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0) Else frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' Errors from a failed save stop the search. Otherwise frm_Nome tells the search
                ' form who called it. Localizar then loads whatever code Codigo_Pesquisado holds
                ' when the search form returns.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub Else frm_Nome = Me.Name : Centra_Pesquisa(frm_PesqServicos_Lista_Servicos, "", False, False)
                Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the code box before Cancelar, so the box being left validates
                ' first and the reload or reset then replaces its content.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Cancelar()
                Exit Sub
            End If
            ' Shows table details for both the base table and the SEL view that Localizar reads.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_SERVICOS_LISTA_SERVICOS", "SEL_SERVICOS_LISTA_SERVICOS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_Tipos_Servicos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Lets Enter move between boxes like Tab, through Enter_Tab.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo(0) reaches Controla_Botoes, which
    ''' reads TbPermissoes. TbTipo needs its connection and client cursor before Localizar or Gravar
    ''' open it.
    ''' </summary>
    Private Sub frm_Materiais_Tipos_Servicos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            With TbTipo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            ' Starts in new-record mode, subject to the Novo button's enabled state at load.
            Novo(0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ComFocus(Me, txt_Descricao_Servico, "Nome do Tipo.", 0)
    End Sub
    Private Sub txt_Tipo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Tipo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If txt_Descricao_Servico.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Descricao_Servico.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao_Servico, "O Nome do Tipo é Obrigatório.", ErrorIconAlignment.MiddleLeft) Else Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao_Servico, "", ErrorIconAlignment.MiddleLeft)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Acionadores"
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Chamou is set only on a toolbar click. Localizar compares it with CHAMOU_CADASTRO before
    ''' refreshing txt_DescCampo.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another form opened this one with CHAMOU_CADASTRO and a code, that record is loaded
    ''' once the form is visible. A code of 0 leaves the new record from Load.
    ''' </summary>
    Private Sub frm_Materiais_Tipos_Servicos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar()
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Campos"
    Private Sub txt_Codigo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código da Lista.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros filters each typed character by its character code. Convert.ToChar turns the
        ' returned code back into the character to accept.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Try
            SemFocus(Me, txt_Codigo, 1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Typing an existing code and leaving the box loads that record. An unknown numeric code is
    ''' left as typed, so Gravar creates a row with it. An unchanged value (equal to txt_DescCampo)
    ''' skips the lookup.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Codigo.Text) = True Then
                ' A separate short-lived recordset is used, so TbTipo keeps its current row until
                ' Localizar reopens it. It is closed and released here after the check.
                Dim TbPesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim Comando As String
                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    Comando = "SELECT CD_TIPO, CD_LISTA FROM DBO.TBL_SERVICOS_LISTA_SERVICOS WHERE (CD_LISTA = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPesquisa, Comando)
                    Comando = String.Empty
                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado carries the found code into Localizar, which resets it
                        ' to 0.
                        Codigo_Pesquisado = .Fields("CD_LISTA").Value
                        Localizar()
                    End If
                    .Close()
                    TbPesquisa = Nothing
                End With
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Codigo_Lista_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo_Lista.GotFocus
        ComFocus(Me, txt_Codigo_Lista, "Código da Lista Serviço.", 0)
    End Sub
    Private Sub txt_Codigo_Lista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo_Lista.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Codigo_Lista_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo_Lista.LostFocus
        Try
            SemFocus(Me, txt_Codigo_Lista, 1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Codigo_Lista_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo_Lista.Validating
        Try
            ' An empty list code marks the box and exits. A filled one clears any earlier mark, so
            ' the error state always follows the current text.
            If Trim(txt_Codigo_Lista.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_Lista, "Código da Lista Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft) : Exit Sub Else Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_Lista, "", ErrorIconAlignment.MiddleLeft)
            If txt_Codigo_Lista.Text = txt_DescCampo Then Exit Sub
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Descricao_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descricao_Servico.GotFocus
        ComFocus(Me, txt_Descricao_Servico, "Descrição da Lista Serviço.", 0)
    End Sub
    Private Sub txt_Descricao_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Descricao_Servico.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Descricao_Servico_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Descricao_Servico.LostFocus
        Try
            SemFocus(Me, txt_Descricao_Servico, 1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Descricao_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Descricao_Servico.Validating
        Try
            ' Same rule as the list code: a blank description keeps an error mark, which blocks
            ' Gravar through Verifica_ErrorProvider.
            If Trim(txt_Descricao_Servico.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao_Servico, "Descrição da Lista Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft) : Exit Sub Else Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao_Servico, "", ErrorIconAlignment.MiddleLeft)
            If txt_Descricao_Servico.Text = txt_DescCampo Then Exit Sub
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Aliquota_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota.GotFocus
        ComFocus(Me, txt_Aliquota, "Alíquota da Lista Serviço.", 0)
    End Sub
    Private Sub txt_Aliquota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota.KeyPress
        ' Uses the same character filter as the code box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Aliquota_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Aliquota.LostFocus
        Try
            SemFocus(Me, txt_Aliquota, 1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Aliquota_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota.Validating
        Try
            ' The rate must parse as a number. A blank or non-numeric rate is marked, and Gravar
            ' also refuses it if Formata_Campos did not run first.
            If IsNumeric(txt_Aliquota.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Aliquota, "Alíquota da Lista Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft) : Exit Sub Else Provider_Erro(frm_Principal.ErrorProvider, txt_Aliquota, "", ErrorIconAlignment.MiddleLeft)
            If txt_Aliquota.Text = txt_DescCampo Then Exit Sub
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Item_Lei116_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Item_Lei116.GotFocus
        ComFocus(Me, txt_Item_Lei116, "Código da Lei 116 do Serviço.", 0)
    End Sub
    Private Sub txt_Item_Lei116_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Item_Lei116.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Item_Lei116_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Item_Lei116.LostFocus
        Try
            SemFocus(Me, txt_Item_Lei116, 1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Change history only exists for stored records, so nothing opens while the code box is not
    ''' numeric. frm_Nome tells the log form which form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
