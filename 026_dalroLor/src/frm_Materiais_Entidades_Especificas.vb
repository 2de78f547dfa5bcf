''' <summary>
''' Maintains the entity-specific rows of one material: each row links an entity code to the
''' material under a sequential item number and can carry the customer's own code for that material.
''' The material code and description are copied from the open frm_Materiais form, and ed_Produto
''' then filters every query here. The grid lists the material's rows from
''' SEL_MATERIAIS_ENTIDADES_ESPECIFICAS. Double-clicking a row, or finishing a save, sets
''' Codigo_Pesquisado and calls Localizar, which loads that row into the fields and locks the screen
''' through Controla_Botoes(4). Toolbar buttons send configured function keys through SendKeys, so
''' the KeyDown handler dispatches every action, while permission flags loaded at Load decide which
''' buttons and fields are enabled.
''' </summary>
Public Class frm_Materiais_Entidades_Especificas

#Region "DECLARAÇÃO DE VARIAVEIS LOCAIS"
    ''' <summary>
    ''' Recordset shared by Localizar, Gravar, Novo and FormClosed. Localizar closes it and reopens
    ''' it on the single located row, so a later Gravar on an existing record updates that row. When
    ''' it is closed, Gravar opens it on an empty selection of the base table and adds the new row
    ''' there. Load must give it its connection and client cursor before either method opens it.
    ''' </summary>
    Private TbMateriais_Entidades_EspecificasItens As New ADODB.Recordset
    Private TbMateriais_Entidades_Especificas_Total As New ADODB.Recordset
    ''' <summary>
    ''' Filled once at Load by Get_Permissao_Usuario. Controla_Botoes, Relatorio and FormClosing
    ''' read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags directly, so none of them can run before
    ''' Load has populated it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index remembered between reloads. Example: double-clicking the fourth row stores 3;
    ''' deleting that row lowers it to 2, and the next Carrega_Grid_Itens selects row 2. A value of
    ''' 0 leaves the grid's own selection alone.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Field-value snapshots for the change log. A one-element array means no baseline yet.
    ''' Controla_Botoes(1) resets both arrays to that size, and Controla_Botoes(4) writes a log
    ''' entry only when the previous snapshot holds more than one element.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

#End Region

#Region "Declaração de Funções"

    ''' <summary>
    ''' Queries the permissions view for this form's name and the current user's code and loads the
    ''' result into TbPermissoes, the same recordset the rest of the form reads its flags from.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Cmd_Sql As String

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Cmd_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Cmd_Sql)
                Cmd_Sql = String.Empty
            End With

            ' A user who can neither include, delete nor alter gets the read-only suffix on the
            ' window title. Controla_Botoes applies the same three-flag rule.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Converts user text into a numeric SQL literal. CDec parses using the current culture, and
    ''' formatting with InvariantCulture always writes a dot as the decimal separator. Example:
    ''' "12,5" in a comma-decimal culture becomes "12.5". Non-numeric or empty text makes CDec
    ''' throw, which ends up in the calling method's Catch block.
    ''' </summary>
    Private Function Valor_Numerico_Sql(ByVal Valor As String) As String
        Return CDec(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Takes the toolbar icons from frm_Principal's shared image list by fixed index, skipping 3
    ''' and using 96 for the history button. If an index does not exist, the exception is reported
    ''' through Trata_Erros, and any buttons after the failing one keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for mode 1 (new entry), 3 (editing) or 4 (record shown and
    ''' locked). Any other value only resets the status text. Habilita_Campo receives 1 where saving
    ''' becomes possible and 2 where it does not.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user without any of the three rights gets disabled fields and editing buttons
            ' whatever mode was asked for, and the jump skips the Select. Mode 4's change log is
            ' therefore never recorded for such users.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                GoTo Saida_Sub
            End If

            Select Case Comando
                Case 1 'Novo
                    ' Excluir is enabled on an unsaved entry because, while lbl_ID is not numeric,
                    ' Excluir only asks to cancel the entry and never deletes anything.
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)

                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Discards the snapshots so that the next mode-4 display takes a new baseline
                    ' instead of comparing against the record shown before.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    If txt_Entidade.Enabled Then
                        txt_Entidade.Focus()
                    End If

                    Call Formata_Campos()

                    'Limpando o ErrorProvider se a operação for NOVO ou CANCELAR
                    frm_Principal.ErrorProvider.Clear()
                ' Without X_ALTERAR this mode changes nothing, so the buttons keep their mode-4
                ' state and the fields stay as they were.
                Case 3 'Editar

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
                ' Reached after every Localizar, including the case where no row is found. Novo
                ' stays enabled for users who can include, and Editar for users who can alter.
                Case 4 'Bloqueado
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

                    'Limpando o ErrorProvider se a operação for NOVO ou CANCELAR
                    frm_Principal.ErrorProvider.Clear()

                    'LOG DE ALTERACOES DE CAMPOS.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' On the first display after a reset, this only stores a baseline. Later
                    ' displays, such as the Localizar that follows a save, compare the fields
                    ' against that baseline.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        ' Writes the differences between the two snapshots to the change log under
                        ' the table name, keyed by the row ID shown in lbl_ID.
                        Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_ENTIDADES_ESPECIFICAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' Makes the current snapshot the baseline for the next locked display.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
' The read-only path jumps here, so it still resets the status text.
Saida_Sub:
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record on screen is saved before printing. An unsaved new entry is saved
    ''' first, and printing is abandoned if validation leaves it without an ID. An existing record
    ''' that is being edited is saved only if the user agrees. A disabled Editar button is how the
    ''' form signals editing throughout.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(dalroLor.frm_Configuracoes_Impressao)

            ' The report filter selects every entity row of the material, not only the current
            ' one. Example: ed_Produto "15" gives
            ' {SEL_MATERIAIS_ENTIDADES_ESPECIFICAS.CD_MATERIAL} = 15.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_ENTIDADES_ESPECIFICAS.CD_MATERIAL} = " & Valor_Numerico_Sql(ed_Produto.Text)

            Call Centra_Relatorio("rel_Materiais_Entidades_Especificas.lay", "ENTIDADES ESPECIFICAS.", "Relatório de Entidades Específicas de Produtos", Nothing, "", 0)
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The key handler calls this method directly, so the button-state check keeps the shortcut
    ''' from acting when the Editar button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Entidade.Enabled Then
                txt_Entidade.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, edits are dropped by reloading the row from the database through its
    ''' item number. An unsaved entry is instead prepared by Type_Cast and returned to new-entry
    ''' mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                ' Codigo_Pesquisado is the shared hand-off that Localizar reads and then resets to
                ' 0.
                Codigo_Pesquisado = ed_Item.Text

                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both deletion of a saved row and abandonment of an unsaved entry. Both paths end by
    ''' reloading the grid and calling Novo(2), which closes the shared recordset and starts a fresh
    ''' entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then

                ' DefaultButton2 makes No the default answer, so pressing Enter at the prompt does
                ' not delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Entidade.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia()

                ' A row is identified by its material and item number, and the ID is not used.
                ' After deletion the remaining item numbers have a gap that Atualiza_Item closes.
                Call Deleta_Dados("TBL_MATERIAIS_ENTIDADES_ESPECIFICAS", "(CD_MATERIAL = " & Valor_Numerico_Sql(ed_Produto.Text) & ") AND (CD_ITEM = " & Valor_Numerico_Sql(ed_Item.Text) & ")")

                ' Keeps the remembered grid selection on the row that now sits just above the
                ' deleted one.
                Linha_Atual = Linha_Atual - 1

                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Call Carrega_Grid_Itens()
            Call Novo(2)

            If txt_Entidade.Enabled Then
                txt_Entidade.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the fields, rejects a duplicate entity for the same material on new rows, writes
    ''' the row through the shared recordset and then reloads it with Localizar. The Comando
    ''' parameter is not read. Every caller passes 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab keystroke so that focus leaves the field currently being edited.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Entity code is the only required field. The message is added to the same
            ' ErrorProvider that the Validating handlers fill.
            If Not IsNumeric(txt_Entidade.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Entidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error still set on this form's controls, including an unknown entity code from
            ' txt_Entidade_Validating, stops the save and moves focus to the offending field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only for rows without an ID, and it counts existing rows
            ' that have the same entity and material.
            If Not IsNumeric(lbl_ID.Text) Then
                If Busca_Count("TBL_MATERIAIS_ENTIDADES_ESPECIFICAS", "CD_ENTIDADE = " & Valor_Numerico_Sql(txt_Entidade.Text) & _
                               " AND CD_MATERIAL = " & Valor_Numerico_Sql(ed_Produto.Text)) > 0 Then
                    MsgBox("Já Existe uma Entidade Cadastrada com os Dados Atuais.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbMateriais_Entidades_EspecificasItens
                ' The CD_MATERIAL = 0 filter gives an updatable recordset with the table's columns
                ' for AddNew to use. If the recordset is still open after Localizar, its current
                ' row is the one whose fields are overwritten below.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim Cmd_SQL As String = String.Empty

                    Cmd_SQL = "SELECT * FROM DBO.TBL_MATERIAIS_ENTIDADES_ESPECIFICAS WHERE (CD_MATERIAL = 0)"

                    .Open(Cmd_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    Cmd_SQL = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    ' A new row records its creating user, and its item number comes from
                    ' Busca_MaxItem scoped to the material. Carrega_Dados_Cabecalho copies the
                    ' same code from frm_Materiais into ed_Produto.
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_ENTIDADES_ESPECIFICAS", "CD_MATERIAL = " & _
                                                 Valor_Numerico_Sql(dalroLor.frm_Materiais.txt_Codigo.Text))
                End If

                ' These assignments apply to both inserts and updates. The updating user and the
                ' server's date and time are stamped on every save.
                .Fields("CD_MATERIAL").Value = ed_Produto.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor()

                ' A blank customer code is stored as NULL rather than as an empty string.
                If Trim(txt_CodProduto.Text) <> "" Then
                    .Fields("DS_CODIGO_CLIENTE").Value = txt_CodProduto.Text
                Else
                    .Fields("DS_CODIGO_CLIENTE").Value = DBNull.Value
                End If


                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Only a new row needs its identity fetched into lbl_ID. Both branches then reload the
            ' item through Localizar, which closes the recordset and ends in mode 4, where the
            ' change log is written.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_ENTIDADES_ESPECIFICAS")
                Codigo_Pesquisado = ed_Item.Text

                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text

                Call Localizar()
            End If

            ' When configured, a save is followed immediately by the Novo shortcut to start the
            ' next entry.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Trata a Exceção.
            If TbMateriais_Entidades_EspecificasItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                ' Undoes the pending field changes so the shared recordset is not left holding a
                ' half-written row for the next save.
                TbMateriais_Entidades_EspecificasItens.CancelUpdate()
            End If

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose item number is in Codigo_Pesquisado for the material open in
    ''' frm_Materiais. A value of 0 means nothing to load. After the query the shared value is reset
    ''' to 0 so it cannot be used again by accident.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast(Me) runs before any field is filled, the same preparation that Novo and
            ' Cancelar apply.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbMateriais_Entidades_EspecificasItens
                Dim Cmd_SQL As String

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Cmd_SQL = "SELECT * FROM DBO.SEL_MATERIAIS_ENTIDADES_ESPECIFICAS WHERE (CD_MATERIAL = " & _
                           Valor_Numerico_Sql(dalroLor.frm_Materiais.txt_Codigo.Text) & ") AND (CD_ITEM = " & Valor_Numerico_Sql(CStr(Codigo_Pesquisado)) & ")"

                .Open(Cmd_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Codigo_Pesquisado = 0
                Cmd_SQL = String.Empty

                ' The client cursor set at Load makes RecordCount reliable here. The normal path
                ' relies on Carrega_Grid_Itens to call Loading_Fim, so this early exit has to call
                ' it itself.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim()
                    Exit Sub
                End If

                ' Each value is copied only when it has the expected type. Fields whose column is
                ' NULL or of another type keep whatever they held before.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value

                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("DS_CODIGO_CLIENTE").Value) Then txt_CodProduto.Text = .Fields("DS_CODIGO_CLIENTE").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
            End With

            ' The header must be refreshed before the grid because Carrega_Grid_Itens filters on
            ' ed_Produto. Mode 4 comes last so that its snapshot includes every loaded value.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it honours the Novo button state, offers to save an entry being
    ''' edited and stays put if the save left validation errors. Comando 2 follows a deletion and
    ''' closes the shared recordset, so the next Gravar reopens it for AddNew. Every call ends in
    ''' mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A save that failed validation leaves errors on the provider, and the
                        ' user stays on the record so they can fix them.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbMateriais_Entidades_EspecificasItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbMateriais_Entidades_EspecificasItens.Close()
                End If
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the material code and description from the frm_Materiais form. ed_Produto feeds every
    ''' query in this form, so that form must have a material loaded.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Produto.Text = dalroLor.frm_Materiais.txt_Codigo.Text
            lbl_Produto.Text = dalroLor.frm_Materiais.txt_Material.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches all rows of the material in item order into a DataSet, binds them through a
    ''' BindingSource and restores the remembered selection. The table name passed to
    ''' Set_Data_Pesquisa must match the one used for DataMember.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Dim Tb As New DataSet
        Dim BS As New BindingSource
        Dim Cmd_Sql As String

        Try
            Cmd_Sql = "SELECT * FROM DBO.SEL_MATERIAIS_ENTIDADES_ESPECIFICAS WHERE (CD_MATERIAL = " & Valor_Numerico_Sql(ed_Produto.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia()
            Call Set_Data_Pesquisa(Cmd_Sql, Tb, "SEL_MATERIAIS_ENTIDADES_ESPECIFICAS", 0)

            BS.DataSource = Tb
            BS.DataMember = Tb.Tables("SEL_MATERIAIS_ENTIDADES_ESPECIFICAS").TableName

            dgv_Detalhamento.DataSource = BS

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is deselected first so that only the remembered row appears selected after
                ' rebinding.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim()

            Cmd_Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the material's rows as 1, 2, 3… in their current item order after a deletion.
    ''' Example: items 1, 2, 4, 5 become 1, 2, 3, 4, with 4 updated to 3 and then 5 to 4. Going
    ''' upward, each new number is never larger than the old one and has already been freed, so no
    ''' update targets a number still in use.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAjuste As New ADODB.Recordset
            Dim Cmd_Sql As String

            With TbAjuste
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Cmd_Sql = "SELECT * FROM DBO.SEL_MATERIAIS_ENTIDADES_ESPECIFICAS WHERE (CD_MATERIAL = " & Valor_Numerico_Sql(ed_Produto.Text) & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbAjuste, Cmd_Sql)
                Cmd_Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim Item As Integer = 1

                    .MoveFirst()
                    While Not .EOF
                        ' The WHERE clause uses the item number read from the client-side snapshot
                        ' taken before any update, not the value just written.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.SEL_MATERIAIS_ENTIDADES_ESPECIFICAS SET CD_ITEM = " & Item & " WHERE (CD_MATERIAL = " & Valor_Numerico_Sql(ed_Produto.Text) & ") AND (CD_ITEM = " & Valor_Numerico_Sql(CStr(.Fields("CD_ITEM").Value)) & ")")
                        Item += 1
                        .MoveNext()
                    End While
                End If

                .Close()
                TbAjuste = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Called from Shown before the grid is first bound, so the three columns indexed here must
    ''' already exist in the designer. With AutoGenerateColumns off, binding does not add a column
    ''' for every field of the view.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
          dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
          dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
          dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
          dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "DECLARAÇÃO DE EVENTOS"

    ''' <summary>
    ''' Closes whichever recordsets are still open and drops the references before Libera_Form(Me)
    ''' runs.
    ''' </summary>
    Private Sub frm_Materiais_Entidades_Especificas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMateriais_Entidades_EspecificasItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbMateriais_Entidades_EspecificasItens.Close()
            End If

            TbMateriais_Entidades_EspecificasItens = Nothing

            If TbMateriais_Entidades_Especificas_Total.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbMateriais_Entidades_Especificas_Total.Close()
            End If

            TbMateriais_Entidades_Especificas_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the configurable function keys stored in the Cd_ variables. The
    ''' toolbar buttons send the same keys, so both routes end here. A key is handled only without
    ''' Shift, and the first matching check wins.
    ''' </summary>
    Private Sub frm_Materiais_Entidades_Especificas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                If txt_Entidade.Enabled Then
                    txt_Entidade.Focus()
                End If

                Call Novo(0)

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

                If txt_Entidade.Enabled Then
                    txt_Entidade.Focus()
                End If

                Call Cancelar()

                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_ENTIDADES_ESPECIFICAS", "SEL_MATERIAIS_ENTIDADES_ESPECIFICAS")

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()
            End If
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Entidades_Especificas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When the product registration form opens this form with an item to search, Localizar loads
    ''' the header, grid and record itself, and the window is not maximized. Otherwise only the
    ''' header and full grid are loaded.
    ''' </summary>
    Private Sub frm_Materiais_Entidades_Especificas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                'Chamando este formulário no Cadastro de Produtos, executando a pesquisa do produto escolhido.
                Case ("CHAMOU_CADASTRO")
                    If Codigo_Pesquisado > 0 Then
                        Call Alinha_Header()
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions must be loaded first because Novo(0) at the end reaches Controla_Botoes, which
    ''' reads them. Both recordsets get their connection and client cursor here because Gravar and
    ''' Localizar open them without passing a connection.
    ''' </summary>
    Private Sub frm_Materiais_Entidades_Especificas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)  ' Carrega as configurações Feita na Tela de Configuração 
            Call Cria_TxtFoco(Me)

            With TbMateriais_Entidades_EspecificasItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbMateriais_Entidades_Especificas_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users who can alter are asked anything. A disabled Editar button means unsaved work:
    ''' Cancel, the default, keeps the form open, Yes saves and No discards. Closing is then
    ''' cancelled if errors remain, so a failed save keeps the form open, while No clears the errors
    ''' and lets it close.
    ''' </summary>
    Private Sub frm_Materiais_Entidades_Especificas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            'Limpando o ErrorProvider se a operação for NOVO ou CANCELAR
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.")
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    ''' <summary>
    ''' The search key opens the entity lookup exactly as the button beside the field does.
    ''' </summary>
    Private Sub txt_Entidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the entity code exists and shows its description. An empty or non-numeric value
    ''' only marks an error. An unknown number also sets e.Cancel, which keeps focus in the field. A
    ''' found entity clears the error by setting an empty message.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Entidade.Text = ""
            Else
                ' The database lookup is skipped when the text equals txt_DescCampo.
                If txt_Entidade.Text <> txt_DescCampo Then
                    If IsNumeric(txt_Entidade.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                        Application.DoEvents()

                        Dim RsTemp As ADODB.Recordset = New ADODB.Recordset

                        With RsTemp
                            Dim Cmd_Sql As String

                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            Cmd_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Valor_Numerico_Sql(txt_Entidade.Text)

                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsTemp, Cmd_Sql)
                            Cmd_Sql = String.Empty

                            If .RecordCount = 0 Then
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                e.Cancel = True
                            Else
                                lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            End If

                            .Close()
                            RsTemp = Nothing
                        End With
                    Else
                        lbl_Entidade.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Entidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Stores this form's name in frm_Nome, the shared caller marker also read in Shown, before
    ''' opening the entity search.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEntidades, "")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured key instead of calling the action, so the
    ''' permission and state checks in the KeyDown path apply to clicks too.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the item number from the CD_ITEM cell, so the grid must keep a column with that name.
    ''' Stores the row index for reselection after the reload that Localizar triggers.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()
        Catch ex As Exception
            ' Trata a Exceção.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' History is available only for a saved row, since lbl_ID supplies the key under which
    ''' Controla_Botoes logs changes.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub

#End Region

    Private Sub txt_CodProduto_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto.GotFocus
        Call ComFocus(Me, txt_CodProduto, "Código do Material no Cliente.")
    End Sub
    ''' <summary>
    ''' Enter in the last field offers to save. No is the default answer, so pressing Enter twice
    ''' does not save.
    ''' </summary>
    Private Sub txt_CodProduto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CodProduto.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_CodProduto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodProduto.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_CodProduto_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto.LostFocus
        Call SemFocus(Me, txt_CodProduto)
    End Sub
End Class
