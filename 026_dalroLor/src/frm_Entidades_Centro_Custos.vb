''' <summary>
''' Maintains the rows of TBL_ENTIDADES_CENTRO_CUSTOS that tie one entity, taken from the calling
''' vendor form, to a company and a cost center, shown as numbered items in a grid. Toolbar buttons
''' send hotkeys that the KeyDown handler routes to Novo, Gravar, Alterar, Excluir, Cancelar and
''' Relatorio, whose guards read button state set by Controla_Botoes from the TbPermissoes flags.
''' Gravar validates, writes through TbEntidades_Dependentes and then calls Localizar, which reloads
''' the row through the global Codigo_Pesquisado, refreshes the grid and snapshots the screen for
''' change logging. A numeric lbl_ID marks a saved record; any other text marks a new entry.
''' </summary>
Public Class frm_Entidades_Centro_Custos

    ''' <summary>
    ''' Shared by Localizar, which opens it on the SEL_ENTIDADES_CENTRO_CUSTOS view for one CD_ID,
    ''' and Gravar, which writes through it. When lbl_ID is numeric, Gravar updates the row
    ''' Localizar left current, so the recordset must stay open between loading and saving; Novo(2)
    ''' closes it after deletions so the next save opens a fresh result.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load by Procedures.Get_Permissao_Usuario before anything reads its X_INCLUIR,
    ''' X_ALTERAR and X_EXCLUIR fields; Controla_Botoes, Relatorio, FormClosing and the multi-delete
    ''' button all read its current row directly, so it has to stay open for the life of the form.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Set to the grid row index on double-click and lowered by one after a single delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Set by Carrega_Configuracoes_Filial: the branch value when numeric, 2 when the column holds
    ''' anything else, and left at 0 when no branch row is found.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    Private frm_Detalhamento As String = ""

    ''' <summary>
    ''' Screen snapshots compared by Controla_Botoes(4). A one-element array means no earlier
    ''' snapshot exists, so nothing is logged; mode 1 resets both to that size when a new entry
    ''' starts.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Turns user text into an integer literal for concatenated SQL, or the word NULL when it does
    ''' not parse. NumberStyles.Integer accepts surrounding blanks and a leading sign, so " 42"
    ''' gives 42 and "-7" gives -7, while "", "1.5", "12a" or a value beyond the Long range give
    ''' NULL, and a condition such as CD_ENTIDADE = NULL then matches no rows under standard NULL
    ''' comparison.
    ''' </summary>
    Private Function Codigo_Sql(ByVal Valor As String) As String
        Dim Codigo As Long
        If Long.TryParse(Valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Codigo) Then
            Return Codigo.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' Opens the permissions view filtered by this form's Name and the current user code into
    ''' TbPermissoes, then marks the caption read-only when the current row denies including,
    ''' deleting and altering. Errors, including an empty result whose fields cannot be read, go to
    ''' Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'Carrega Permissão de Acessos Conforme Usuário.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim Consulta_Sql_Server As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Consulta_Sql_Server)
                Consulta_Sql_Server = String.Empty
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Indices point into the main form's shared image list, so they must follow that list's order;
    ''' an index past its end throws, and Trata_Erros is called with the buttons after it left
    ''' without images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images.Item(135)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button state for a mode: 1 starts a new entry, 3 starts editing a saved one,
    ''' 4 shows a saved one and records changes. When all three permission flags are False the mode
    ''' is ignored, fields go to Habilita_Campo mode 2 and the action buttons are disabled, so the
    ''' snapshot step of mode 4 does not run either. Other mode values only get the read-only check.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Excluir is enabled together with Salvar because, on an unsaved entry,
                        ' Excluir asks to cancel the entry and starts over instead of deleting.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots here keeps the first load after this entry from
                        ' being compared with data from the record shown before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Focus is given only when Habilita_Campo left the field enabled.
                        If txt_Empresa.Enabled = True Then
                            txt_Empresa.Focus()
                        End If
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission mode 3 changes nothing, so the form stays in
                        ' view mode.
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
                        End If
                    ' Mode 4 runs after every Localizar. Fields are locked, New and Edit follow
                    ' the include and alter flags, and Salvar, Excluir and Cancelar stay off until
                    ' Alterar switches to mode 3.
                    Case 4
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
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                        ' Example: after Novo the previous snapshot has length 1, so the first
                        ' Localizar only stores the current screen; a later Localizar finds the
                        ' stored snapshot longer than 1 and passes both, with lbl_ID, to
                        ' Grava_Vetor_Dados_Tela.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_CENTRO_CUSTOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' An unsaved entry is saved first and the report is dropped if lbl_ID is still not numeric
    ''' afterwards, meaning the save was refused or failed. For a saved record being edited (alter
    ''' permission with Editar disabled) the user may choose to save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) And
                   (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The selection formula filters by entity only, so the report lists every item of the
            ' entity, not just the row on screen; an entity text that does not parse puts the word
            ' NULL into the formula.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_CENTRO_CUSTOS.CD_ENTIDADE} = " & Codigo_Sql(ed_Entidade.Text)
            Call Procedures.Centra_Relatorio("rel_Entidades_Carteiras_Autorizadas.lay", "DADOS CARTEIRAS AUTORIZADAS.", "Relatório de Carteiras Autorizadas", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' KeyDown calls this for the edit hotkey whatever the button state, so the Enabled check is
    ''' what enforces permission and mode here.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If
            Controla_Botoes(3)
            If txt_Empresa.Enabled = True Then
                txt_Empresa.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is reloaded from the database, discarding edits on screen; an unsaved entry
    ''' is reset through Procedures.Type_Cast and mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' Same guard as Alterar: the hotkey path reaches this method even when the button is
            ' disabled.
            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A saved record is removed by entity and item number, not by CD_ID, and Atualiza_Item
            ' then closes the gap in numbering. DefaultButton2 makes No the default answer.
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Carteira : " & txt_Empresa.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Call Procedures.Loading_Inicia()
                Call Procedures.Deleta_Dados("TBL_ENTIDADES_CENTRO_CUSTOS", "(CD_ENTIDADE = " & Codigo_Sql(ed_Entidade.Text) & ") AND (CD_ITEM = " & Codigo_Sql(ed_Item.Text) & ")")
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            ' Both branches end by refreshing the grid and starting a new entry; Novo(2) also
            ' closes TbEntidades_Dependentes so the next save opens a fresh empty result.
            Call Carrega_Totais_Itens()
            Call Novo(2)
            If txt_Empresa.Enabled = True Then
                txt_Empresa.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the screen as a new row when lbl_ID is not numeric, otherwise updates the row loaded
    ''' by Localizar. Every failed check exits with Salvar still enabled, which Novo and FormClosing
    ''' test to tell whether the save completed; a finished save reaches mode 4, which disables it.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If
            ' The Tab moves focus off the field being typed in so that its Validating handler
            ' runs; the DoEvents below lets the queued key be processed before the checks read the
            ' ErrorProvider.
            SendKeys.Send("{TAB}")
            'Atualiza máscaras antes de salvar.
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Not IsNumeric(txt_Centro_Custo.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Empresa.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' It is given the whole form and the shared provider, where the Validating handlers
            ' also record their errors, not only the two checks just above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' The duplicate rule applies to new rows only: one row per entity and company.
            ' Example: if entity 10 already has a row for company 1, a new entry for 10 with
            ' company 1 is refused, while another company is accepted.
            If Not IsNumeric(lbl_ID.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Configuração Existe."
                Application.DoEvents()
                If Busca_Count("TBL_ENTIDADES_CENTRO_CUSTOS", "CD_ENTIDADE = " & Codigo_Sql(ed_Entidade.Text) & " AND CD_EMPRESA = " & Codigo_Sql(txt_Empresa.Text)) > 0 Then
                    MsgBox("JÁ EXISTE CENTRO DE CUSTO CONFIGURADO PARA A EMPRESA/VENDEDOR ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Verificando Centro de Custo."
            Application.DoEvents()
            ' Checked for both new and edited rows against the cost center table itself; the
            ' Validating handler instead looks in the SEL view and requires X_ATIVO = 1.
            If Busca_Count("TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO = " & Codigo_Sql(txt_Centro_Custo.Text) & " AND CD_EMPRESA = " & Codigo_Sql(txt_Empresa.Text)) <= 0 Then
                MsgBox("CENTRO DE CUSTO NÃO PERTENCE A EMPRESA INFORMADA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Procedures.Loading_Inicia()
            Dim Consulta_Sql_Server As String
            With TbEntidades_Dependentes
                ' State 0 means closed. The CD_ID = 0 query opens the table's columns for AddNew.
                ' For a new entry the recordset is reopened the same way, dropping any row left by
                ' Localizar, and for a saved record it is kept as is, since its loaded row is the
                ' one updated. Open without a connection argument uses the ActiveConnection set in
                ' Load.
                If .State = 0 Then
                    Consulta_Sql_Server = "SELECT * FROM DBO.TBL_ENTIDADES_CENTRO_CUSTOS WHERE (CD_ID = 0)"
                    .Open(Consulta_Sql_Server, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Consulta_Sql_Server = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    Consulta_Sql_Server = "SELECT * FROM DBO.TBL_ENTIDADES_CENTRO_CUSTOS WHERE (CD_ID = 0)"
                    .Open(Consulta_Sql_Server, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Consulta_Sql_Server = String.Empty
                End If
                If Not IsNumeric(lbl_ID.Text) Then
                    ' Only new rows get the creating user and an item number from Busca_MaxItem
                    ' over CD_ITEM within this entity; the number is shown in ed_Item before it is
                    ' written.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_CENTRO_CUSTOS", "CD_ENTIDADE = " & Codigo_Sql(ed_Entidade.Text))
                End If
                ' These fields are written on every save, so an edit can move the row to another
                ' company or cost center.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row's CD_ID is read back from the recordset after Update; both branches reload
            ' through Localizar, which refreshes the grid, switches to mode 4 and logs changes
            ' against the previous snapshot.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If
            Call Carrega_Totais_Itens()
            ' When X_Novo_Registro_Item is set, the New hotkey is sent so the form goes straight
            ' into another entry after saving.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open and on a record, dropping the
            ' pending field values so a later save does not carry them.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose CD_ID is in Codigo_Pesquisado; 0 means nothing to load. The value is
    ''' reset to 0 right after the query so a stale id is not picked up by another caller. If no row
    ''' matches, reading a field at EOF raises an ADO error, which ends in Trata_Erros with the
    ''' screen already passed through Type_Cast.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            Call Procedures.Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Procedures.Loading_Inicia()
            Dim Consulta_Sql_Server As String
            With TbEntidades_Dependentes
                If .State = 1 Then
                    .Close()
                End If
                Consulta_Sql_Server = "SELECT * FROM DBO.SEL_ENTIDADES_CENTRO_CUSTOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Consulta_Sql_Server, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                Consulta_Sql_Server = String.Empty
                ' Each field is copied only when it holds a usable value, so a NULL leaves the
                ' control as Type_Cast left it.
                If IsNumeric(TbEntidades_Dependentes.Fields("CD_ID").Value) Then
                    lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                End If
                If IsNumeric(TbEntidades_Dependentes.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = TbEntidades_Dependentes.Fields("CD_ITEM").Value
                End If
                If IsNumeric(TbEntidades_Dependentes.Fields("CD_CENTRO_CUSTO").Value) Then
                    txt_Centro_Custo.Text = TbEntidades_Dependentes.Fields("CD_CENTRO_CUSTO").Value
                End If
                If IsNumeric(TbEntidades_Dependentes.Fields("CD_EMPRESA").Value) Then
                    txt_Empresa.Text = TbEntidades_Dependentes.Fields("CD_EMPRESA").Value
                End If
                If IsNumeric(TbEntidades_Dependentes.Fields("CD_ENTIDADE").Value) Then
                    ed_Entidade.Text = TbEntidades_Dependentes.Fields("CD_ENTIDADE").Value
                End If
                If IsDate(TbEntidades_Dependentes.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = TbEntidades_Dependentes.Fields("DT_CADASTRO").Value
                End If
                If IsDate(TbEntidades_Dependentes.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = TbEntidades_Dependentes.Fields("DT_ATUALIZACAO").Value
                End If
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(TbEntidades_Dependentes.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = TbEntidades_Dependentes.Fields("DS_LOGIN").Value
                End If
                If Not IsDBNull(TbEntidades_Dependentes.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = TbEntidades_Dependentes.Fields("DS_LOGINAT").Value
                End If
                If Not IsDBNull(TbEntidades_Dependentes.Fields("DS_CENTRO_CUSTO").Value) Then
                    lbl_Centro_Custo.Text = TbEntidades_Dependentes.Fields("DS_CENTRO_CUSTO").Value
                End If
                If Not IsDBNull(TbEntidades_Dependentes.Fields("DS_EMPRESA").Value) Then
                    lbl_Empresa.Text = TbEntidades_Dependentes.Fields("DS_EMPRESA").Value
                End If
            End With
            ' The Validating handlers skip their lookup when the text equals txt_DescCampo, so the
            ' focused control's loaded value is stored here to keep the first Tab after a reload
            ' from repeating the lookup.
            If Not ActiveControl Is Nothing Then
                txt_DescCampo = ActiveControl.Text
            End If

            ' The grid reload selects the row of this item, then mode 4 locks the fields and takes
            ' the snapshot.
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it honours the New button state and offers to save an entry in
    ''' progress (Editar disabled), staying put if the save did not finish. Comando 2 follows a
    ''' deletion and closes TbEntidades_Dependentes. Any value then clears the screen, enters mode
    ''' 1, reloads the entity header and fills the default company.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then
                    TbEntidades_Dependentes.Close()
                End If
            End If
            Call Procedures.Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            Carrega_Dados_Cabecalho()
            txt_Empresa.Text = Codigo_Empresa
            If IsNumeric(txt_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa)
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Detalhamento holds the frm_Nome captured in Load. Only a call from frm_Vendedor fills
    ''' the entity code, name and CNPJ from that form; for any other caller ed_Entidade keeps its
    ''' text, and an empty one turns into NULL in the entity queries.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            Select Case frm_Detalhamento
                Case "frm_Vendedor"
                    ed_Entidade.Text = frm_Vendedor.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Vendedor.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Vendedor.txt_NrCNPJ.Text
            End Select
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the item grid, then reapplies formatting; called after every load, save and
    ''' delete.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Binds a fresh DataSet of the entity's rows, ordered by CD_ITEM, to the grid on every call.
    ''' Because Atualiza_Item keeps items numbered 1 to n, item k sits on row k - 1, and an item
    ''' above the row count selects the last row. Example: item 2 of 3 selects row 1, item 5 of 3
    ''' selects row 2.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim TbPesquisa As New DataSet
            Dim BindSource_BDE As New BindingSource
            Dim Consulta_Sql_Server As String = "SELECT * FROM DBO.SEL_ENTIDADES_CENTRO_CUSTOS WHERE (CD_ENTIDADE = " & Codigo_Sql(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Procedures.Loading_Inicia()
            Call Set_Data_Pesquisa(Consulta_Sql_Server, TbPesquisa, "SEL_ENTIDADES_CENTRO_CUSTOS")
            BindSource_BDE.DataSource = TbPesquisa
            BindSource_BDE.DataMember = TbPesquisa.Tables("SEL_ENTIDADES_CENTRO_CUSTOS").TableName
            dgv_Detalhamento.DataSource = BindSource_BDE
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If
            ' Loading_Fim here ends the loading indicator that Localizar, Gravar and Excluir start
            ' with Loading_Inicia, since each reaches this method afterwards.
            Call Procedures.Loading_Fim()
            Consulta_Sql_Server = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the entity's items to 1..n in CD_ITEM order, one UPDATE per row keyed by entity
    ''' and old item number. Example: items 1, 3, 4 after deleting 2 become 1, 2, 3. The client-side
    ''' recordset was read before any UPDATE, so the updates do not disturb the loop.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbCarteiras As New ADODB.Recordset
            Dim Consulta_Sql_Server As String
            With TbCarteiras
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Consulta_Sql_Server = "SELECT * FROM DBO.TBL_ENTIDADES_CENTRO_CUSTOS WHERE (CD_ENTIDADE = " & Codigo_Sql(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbCarteiras, Consulta_Sql_Server)
                Consulta_Sql_Server = String.Empty
                If .RecordCount > 0 Then
                    Dim X As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_CENTRO_CUSTOS SET CD_ITEM = " & X & " WHERE (CD_ENTIDADE = " & Codigo_Sql(ed_Entidade.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        X = X + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbCarteiras = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' AutoGenerateColumns is turned off before the first binding (Load calls this before
    ''' Carrega_Totais_Itens), so the grid keeps its designer columns, including the one named CD_ID
    ''' read on double-click, instead of adding one per view column.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the unit-value decimal places of the current branch and company from
    ''' TBL_EMPRESAS_FILIAIS; see Numero_Casas_Decimais_Vl_Unitario for the fallback values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim TbVIRTUAL_FILIAIS As New ADODB.Recordset
            Dim Consulta_Sql_Server As String
            With TbVIRTUAL_FILIAIS
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Consulta_Sql_Server = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbVIRTUAL_FILIAIS, Consulta_Sql_Server)
                Consulta_Sql_Server = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If
                .Close()
            End With
            TbVIRTUAL_FILIAIS = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' State 1 is adStateOpen; each open recordset is closed before its reference is dropped, then
    ''' the form is handed to Procedures.Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Centro_Custos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidades_Dependentes.State = 1 Then
                TbEntidades_Dependentes.Close()
            End If
            TbEntidades_Dependentes = Nothing
            If TbEntidades.State = 1 Then
                TbEntidades.Close()
            End If
            TbEntidades = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Call Procedures.Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' All actions run from here: the toolbar buttons send these same keys, so hotkey and click
    ''' share one path. e.Shift = 0 requires Shift to be up. Cancelar focuses the company field
    ''' before reloading or resetting.
    ''' </summary>
    Private Sub frm_Entidades_Centro_Custos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Empresa.Enabled = True Then
                    txt_Empresa.Focus()
                End If
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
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
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Empresa.Enabled = True Then
                    txt_Empresa.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Procedures.Informacao_Tabelas(Me, "TBL_ENTIDADES_CENTRO_CUSTOS", "SEL_ENTIDADES_CENTRO_CUSTOS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Entidades_Centro_Custos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A caller that sets frm_Nome to CHAMOU_CADASTRO with a pending Codigo_Pesquisado gets that
    ''' record loaded, and the form is then not maximized; every other opening maximizes it.
    ''' </summary>
    Private Sub frm_Entidades_Centro_Custos_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: permissions load first because Novo(0) reaches Controla_Botoes, which reads
    ''' TbPermissoes; frm_Nome is copied before Carrega_Dados_Cabecalho reads it; both recordsets
    ''' get the connection and a client cursor before any Open; and Alinha_Header runs before the
    ''' grid is first bound.
    ''' </summary>
    Private Sub frm_Entidades_Centro_Custos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            frm_Detalhamento = frm_Nome
            Call Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Procedures.Cria_TxtFoco(Me)
            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Novo(0)
            txt_Empresa.Text = Codigo_Empresa
            If IsNumeric(txt_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with alter permission are asked about unsaved work, and Editar disabled means an
    ''' entry is being made or edited. Yes saves, No clears the provider and disposes the form when
    ''' the MDI parent is closing, Cancel keeps it open. Afterwards any provider error still on the
    ''' form cancels the close.
    ''' </summary>
    Private Sub frm_Entidades_Centro_Custos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            ' A save stopped by a check with no field error (duplicate, cost center)
                            ' leaves Salvar enabled, and the form stays open with the entry.
                            If btn_Salvar.Enabled Then e.Cancel = True : Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' After No the provider was just cleared, so this only blocks the close after a
                ' Yes or when no prompt was shown.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its hotkey through SendKeys so the KeyDown handler performs the
    ''' action, keeping button and keyboard behaviour identical.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' CD_ID is read from the grid column of that name; Localizar then loads the full row, and
    ''' Linha_Atual keeps the clicked index.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the log search only for a saved record; frm_Nome tells the log form which form asked.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub
    ''' <summary>
    ''' These txt_Carteira handlers are attached to txt_Empresa through their Handles clauses.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Call Procedures.ComFocus(Me, txt_Empresa, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Call Procedures.SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The search key opens the same lookup as the company button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by the character whose code Numeros returns for it.
    ''' </summary>
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty field gets an error but is not cancelled, so focus can leave it while Gravar still
    ''' refuses to save. Unchanged text skips the lookup. A numeric code must match an active
    ''' company (X_ATIVA = 1), otherwise focus is held; a match fills the name and clears the error
    ''' with an empty message.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""

                Exit Sub
            End If
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()
                Dim TbFuncionario As New ADODB.Recordset
                Dim Consulta_Sql_Server As String
                With TbFuncionario
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Consulta_Sql_Server = "SELECT DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Sql(txt_Empresa.Text) & " AND (X_ATIVA = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFuncionario, Consulta_Sql_Server)
                    Consulta_Sql_Server = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbFuncionario = Nothing
            Else
                lbl_Empresa.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The search form is opened with frm_Nome carrying this form's name plus a suffix, distinct
    ''' from the cost center search, which passes the bare name.
    ''' </summary>
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name & "_Carteira"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every row shown in the grid, which holds all rows of the entity, one CD_ID at a
    ''' time. The permission flag is read directly because Controla_Botoes never changes this
    ''' button. The grid is not rebound inside the loop, so its row count stays fixed while rows go.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then
                Exit Sub
            End If
            If MsgBox("Confirma Exclusão de Todas as Carteira Autorizadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If
            For Row_Atual As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                Call Deleta_Dados("TBL_ENTIDADES_CENTRO_CUSTOS", "(CD_ID = " & dgv_Detalhamento.Rows(Row_Atual).Cells("CD_ID").Value & ")")
            Next
            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' No renumbering is needed since no items remain; Novo(2) closes the shared recordset
            ' before the new entry starts.
            Call Carrega_Totais_Itens()
            Call Novo(2)
            If txt_Empresa.Enabled = True Then
                txt_Empresa.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        Call Procedures.ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custos.", 0)
    End Sub
    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Call Procedures.SemFocus(Me, txt_Centro_Custo, 1)
    End Sub
    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Centro_Custo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The lookup is scoped by company, so an empty company is flagged first and the cost center is
    ''' left unchecked. A numeric code must exist in SEL_CUSTOS_CENTRO_CUSTOS for that company with
    ''' X_ATIVO = 1, otherwise focus is held.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Centro_Custo.Text = ""
                Exit Sub
            End If
            If txt_Empresa.Text = "" Then
                ' The error goes on txt_Empresa, so the message appears beside the field that is
                ' actually missing.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If txt_Centro_Custo.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()
                Dim TbFuncionario As New ADODB.Recordset
                Dim Consulta_Sql_Server As String
                With TbFuncionario
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Consulta_Sql_Server = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & Codigo_Sql(txt_Centro_Custo.Text) & " AND CD_EMPRESA = " & Codigo_Sql(txt_Empresa.Text) & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFuncionario, Consulta_Sql_Server)
                    Consulta_Sql_Server = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbFuncionario = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The cost center search needs a company, so it is refused while the company field is empty.
    ''' </summary>
    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            If txt_Empresa.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
