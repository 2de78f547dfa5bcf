' Maintains the list of replacement ("troca") items for the material currently open on
' frm_Materiais. Each row holds a replacement material code, an item sequence number and two
' values. Rows are written to TBL_MATERIAIS_ITEM_TROCA and read back through
' SEL_MATERIAIS_ITEM_TROCA. Keyboard shortcuts are the single entry point: toolbar clicks send the
' matching key, and KeyDown dispatches to Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio,
' which in turn call Localizar and Controla_Botoes. Shared state carries work between calls: the
' TbMateriais_Troca recordset keeps the loaded row, the global Codigo_Pesquisado passes the id to
' load, and Linha_Atual keeps the grid row.
Imports ADODB
Public Class frm_Materiais_Item_Troca
    ''' <summary>
    ''' Stays open on the row Localizar loaded, so Gravar writes edits into that same row. Novo(2)
    ''' closes it, which makes the next Gravar reopen it empty for an insert.
    ''' </summary>
    Dim TbMateriais_Troca As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TbMateriais_Fornecedor_Total As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Filled at Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are
    ''' then read by Controla_Botoes, Relatorio and FormClosing, and every one of those reads
    ''' expects the recordset to be open on a row.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Grid row index from the last double-click. Excluir lowers it by one and Carrega_Grid_Itens
    ''' reselects it, so deleting the row at index 3 leaves the row at index 2 highlighted.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Before and after snapshots of the screen values, compared in Controla_Botoes(4). A
    ''' one-element array means no real snapshot has been taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens the permission view filtered by this form's name and the current user's code. When
    ''' include, delete and alter are all false, it appends the read-only mark to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes toolbar images from the shared frm_Principal.img_Menus by fixed positions. An index
    ''' beyond the list's size throws, and the Catch reports it.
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
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central mode switch for buttons and field locking. Comando 1 enters new-record mode, 3
    ''' enters edit mode, and 4 enters view mode after a locate or cancel. Any other value only runs
    ''' the read-only check and resets the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With every permission off, fields are locked and all editing buttons disabled,
            ' whatever mode was requested.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo Registro
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir stays enabled in new mode because its branch for a record
                            ' without an ID asks to cancel the unsaved entry rather than delete.
                            btn_Excluir.Enabled = True
                        Else 'Usuário não possui permissão de inclusão
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element makes the next case 4 store a
                        ' snapshot without writing a change history for the blank form.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled Then txt_Produto.Focus()
                        ' The next item number comes from Busca_MaxItem over CD_ITEM, limited to
                        ' rows of the parent material whose code is read from frm_Materiais.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_ITEM_TROCA", "CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text))
                        Call frm_Principal.ErrorProvider.Clear()
                    Case 3 'Alterar Registro
                        ' Without alter permission, case 3 changes nothing and the form stays in
                        ' view mode.
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else 'Usuário não possui permissão de excluir
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 'Cancelar e Localização de Registro
                        'Controle dos Botões
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else 'Usuário não possui permissão de inclusão
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else 'Usuário não possui permissão de alterar
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        Call frm_Principal.ErrorProvider.Clear()
                        ' Takes a fresh snapshot of the screen. History is written only when the
                        ' previous snapshot has more than one element, so the first case 4 after
                        ' case 1 merely stores the loaded values. A later case 4, after Gravar
                        ' reloads the record, passes old and new values with the record ID to
                        ' Grava_Vetor_Dados_Tela.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_ITEM_TROCA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A new record is saved first, and the report is abandoned if it still has no numeric ID
    ''' (validation failed or the user declined). For an existing record in edit mode, a user
    ''' allowed to alter is offered a save. Then the report filter is set and the report opened.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        Dim Resposta As Integer = MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title)
                        If Resposta = vbYes Then Call Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Val turns non-numeric text into 0, so an empty product code still produces a valid
            ' filter expression.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_MATERIAL} = " & Val(ed_Produto.Text)
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shortcut keys arrive even while the button is disabled, so the button's Enabled state acts
    ''' as the permission and mode gate.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Produto.Enabled Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An existing record is reloaded from the database, discarding unsaved edits. A record without
    ''' an ID has its fields reset and restarts new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else 'Novo Registro
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the loaded row or abandons an unsaved one. Afterwards it reloads the grid and
    ''' returns to new-record mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            ' Same gate as in Alterar: the key path bypasses the button, so its Enabled state
            ' decides.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                Dim Resposta As Integer
                ' vbDefaultButton2 makes No the default, so pressing Enter does not delete.
                Resposta = MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
                If Resposta = vbNo Then
                    Exit Sub
                End If
                Call Loading_Inicia(False)
                ' The row is matched by parent material plus item number, not by CD_ID.
                Call Deleta_Dados("TBL_MATERIAIS_ITEM_TROCA", "(CD_MATERIAL = " & Val(ed_Produto.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Renumbering follows the deletion so item numbers stay contiguous. Linha_Atual
                ' moves up one row to stay near the deleted position.
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()
            Else 'Cancelar Cadastro 
                Dim Resposta As Integer
                Resposta = MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
                If Resposta = vbNo Then
                    Exit Sub
                End If
            End If
            Call Carrega_Grid_Itens()
            ' Novo(2) closes TbMateriais_Troca, so the next save cannot write into the deleted
            ' row.
            Call Novo(2)
            If txt_Produto.Enabled Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the form, checks for a duplicate pair on new records, then inserts or updates
    ''' through TbMateriais_Troca and reloads the saved record with Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The queued Tab, processed by the DoEvents below, moves focus off the current box so
            ' that box's Validating handler runs before the checks.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Only the replacement product code is checked here. Empty values are turned into 0 by
            ' Formata_Campos during validation.
            If Not IsNumeric(txt_Produto.Text) = True Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Código do Produto de Troca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Any error icon still set on the form, including ones from Validating handlers,
            ' blocks the save and moves focus to the first error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' Only for a new record: a parent material may hold a given replacement code once.
            If Not IsNumeric(lbl_ID.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Fornecedor esta Configurado para o Produto."
                Application.DoEvents()
                If Busca_Count("TBL_MATERIAIS_ITEM_TROCA", "CD_MATERIAL = " & Val(ed_Produto.Text) & " AND CD_MATERIAL_TROCA = " & Val(txt_Produto.Text)) > 0 Then
                    MsgBox("Item já Configurado para o Produto Atual.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            Dim SQL As String = ""
            ' For a new record with an existing pair, this looks up the owning material's code and
            ' description, shows them, and asks to confirm with No as the default. Answering No
            ' abandons the save.
            If IsNumeric(lbl_ID.Text) = False Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Código do Produto já Existe para o Fornecedor."
                Application.DoEvents()
                If Busca_Count("TBL_MATERIAIS_ITEM_TROCA", "CD_MATERIAL = " & Val(ed_Produto.Text) & " AND CD_MATERIAL_TROCA = " & Val(txt_Produto.Text)) > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Produto já Existente."
                    Application.DoEvents()
                    Dim Cod_Produto_Existente As String = ""
                    Dim Produto_Existente As String = ""
                    Dim TbMaterial As Recordset = New ADODB.RecordsetClass
                    With TbMaterial
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    SQL = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.SEL_MATERIAIS_ITEM_TROCA WHERE (CD_MATERIAL = " & Val(ed_Produto.Text) & ") AND (CD_MATERIAL_TROCA = " & Val(txt_Produto.Text) & ")"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbMaterial, SQL)
                    SQL = String.Empty
                    If TbMaterial.RecordCount > 0 Then
                        Cod_Produto_Existente = TbMaterial!CD_MATERIAL
                        Produto_Existente = TbMaterial!DS_MATERIAL
                    End If
                    TbMaterial.Close()
                    TbMaterial = Nothing
                    Dim Resposta As Integer
                    Resposta = MsgBox("Código Informado já Configurado para o Produto: " & Cod_Produto_Existente & " - " & Produto_Existente & vbCrLf & "Confirma Salvar Registro?", vbQuestion + vbYesNo + vbCritical + vbDefaultButton2, My.Application.Info.Title)
                    If Resposta = vbNo Then
                        Exit Sub
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbMateriais_Troca
                ' State 0 is closed: nothing has been loaded since the last Novo(2) or form load.
                If .State = 0 Then
                    ' The CD_ID = 0 filter opens the table only to get an updatable recordset for
                    ' AddNew.
                    SQL = "SELECT * FROM DBO.TBL_MATERIAIS_ITEM_TROCA WHERE (CD_ID = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If
                ' A new record gets AddNew and its creating user once. Both paths then write
                ' parent material, item number, updating user, replacement code, server time and
                ' the two values. For an existing record, the fields go into the current row that
                ' Localizar opened on the view.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    !CD_USUARIO = Codigo_Usuario
                End If
                !CD_MATERIAL = ed_Produto.Text
                !CD_ITEM = ed_Item.Text
                !CD_USUARIOAT = Codigo_Usuario
                !CD_MATERIAL_TROCA = txt_Produto.Text
                !CD_MATERIAL = ed_Produto.Text
                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
                !VL_UNITARIO_TROCA = CDbl(txt_VlUnitario_Troca.Text)
                !VL_ADICIONAL_TROCA = CDbl(txt_VlAdicionalTroca.Text)
                ' The two values above are parsed by CDbl in the current culture and stored as
                ' numbers. For example "1.234,56" becomes 1234.56. Text that is empty or not a
                ' number makes CDbl throw, and the Catch below handles it.
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' For a new row, the generated CD_ID is read back after Update. Both branches reload
            ' through Localizar so labels, grid and snapshot reflect the stored data.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbMateriais_Troca!CD_ID
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar() 'Usado Para Popular os Campos Relacionados
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar() 'Usado Para Popular os Campos Relacionados
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate discards the pending field changes, so a later save does not carry them
            ' into another row.
            If TbMateriais_Troca.State = 1 Then TbMateriais_Troca.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row whose CD_ID is in Codigo_Pesquisado into the form and leaves TbMateriais_Troca
    ''' open on it for Gravar.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no record was requested, and the form is left untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim SQL As String = ""
            With TbMateriais_Troca
                ' ADO refuses to open a recordset that is already open, so it is closed first.
                If .State = 1 Then .Close()
                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_ITEM_TROCA WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The id is cleared right after use so that a later call does not reload the same
                ' record by accident.
                Codigo_Pesquisado = 0
                SQL = String.Empty
                ' When no row is found, the form goes to view mode. Loading_Fim is called here
                ' because on the normal path it is reached through Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                ' Each value is copied only when it is a number or date, so NULL columns leave the
                ' box as it is.
                If IsNumeric(!CD_ID) Then lbl_ID.Text = !CD_ID
                If IsNumeric(!CD_ITEM) Then ed_Item.Text = !CD_ITEM
                If IsNumeric(!CD_MATERIAL_TROCA) Then txt_Produto.Text = !CD_MATERIAL_TROCA
                If IsDate(!DT_CADASTRO) Then lbl_DtCadastro.Text = !DT_CADASTRO
                If IsDate(!DT_ATUALIZACAO) Then lbl_DtAtualizacao.Text = !DT_ATUALIZACAO
                If IsNumeric(!VL_UNITARIO_TROCA) Then txt_VlUnitario_Troca.Text = !VL_UNITARIO_TROCA
                If IsNumeric(!VL_ADICIONAL_TROCA) Then txt_VlAdicionalTroca.Text = !VL_ADICIONAL_TROCA
                ' Normalises the two value boxes so both display in the Standard number format.
                Call Formata_Campos()
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' Login names and the material description come from the joined view and are
                ' skipped when NULL.
                If Not IsDBNull(!DS_LOGIN) Then lbl_Usuario.Text = !DS_LOGIN
                If Not IsDBNull(!DS_LOGINAT) Then lbl_UsuarioAt.Text = !DS_LOGINAT
                If Not IsDBNull(!DS_MATERIAL_TROCA) Then lbl_Produto.Text = !DS_MATERIAL_TROCA
            End With
            Call Carrega_Grid_Itens()
            ' The grid reload happens before mode 4, so the snapshot taken there holds the freshly
            ' loaded values.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 comes from the user or from Load and is gated by btn_Novo. When a record is being
    ''' edited it offers to save first. Comando 2 comes after a deletion and closes the recordset,
    ''' so Gravar reopens an empty one and inserts instead of writing into the previous row.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Editar button means the form is in new or edit mode with possibly
                ' unsaved changes.
                If btn_Editar.Enabled = False Then
                    Dim Resposta As Integer = MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title)
                    If Resposta = vbYes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then
                If TbMateriais_Troca.State = 1 Then TbMateriais_Troca.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' ed_Produto becomes the parent material key that the grid, delete, renumber and duplicate
    ''' queries all filter on. It must therefore be set before Carrega_Grid_Itens runs.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Produto.Text = frm_Materiais.txt_Codigo.Text
            lab_Produto.Text = frm_Materiais.txt_Material.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to a new DataSet holding every replacement row of the parent material, then
    ''' restores the highlighted row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds_Dados As DataSet = New DataSet
            Dim bs_Dados As BindingSource = New BindingSource
            ' Ordering by CD_ITEM makes the grid row index follow the item sequence.
            Dim SQL_Pesquisa = "SELECT * FROM DBO.SEL_MATERIAIS_ITEM_TROCA WHERE (CD_MATERIAL = " & Val(ed_Produto.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(SQL_Pesquisa, Ds_Dados, "SEL_MATERIAIS_ITEM_TROCA", 0)
            bs_Dados.DataSource = Ds_Dados
            bs_Dados.DataMember = Ds_Dados.Tables("SEL_MATERIAIS_ITEM_TROCA").TableName
            dgv_Detalhamento.DataSource = bs_Dados
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' With Linha_Atual at 0 the default selection stays. A higher index moves the
                ' highlight from row 0 to that row.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)
            Dim SQL As String = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the parent material's items to 1..n in their current order. For example, items 1,
    ''' 2 and 4 left after deleting 3 are updated to 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbMateriais As Recordset = New ADODB.RecordsetClass
            With TbMateriais
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim SQL As String
            SQL = "SELECT * FROM DBO.TBL_MATERIAIS_ITEM_TROCA WHERE (CD_MATERIAL = " & Val(ed_Produto.Text) & ") ORDER BY CD_ITEM"
            Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, SQL)
            SQL = String.Empty
            If TbMateriais.RecordCount > 0 Then
                Dim Id_Item As Integer
                Id_Item = 1
                TbMateriais.MoveFirst()
                While Not TbMateriais.EOF
                    ' Each UPDATE matches the row by its current CD_ITEM within the parent
                    ' material and assigns the running counter Id_Item.
                    CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_ITEM_TROCA SET CD_ITEM = " & Id_Item & " WHERE (CD_MATERIAL = " & Val(ed_Produto.Text) & ") AND (CD_ITEM = " & TbMateriais.Fields("CD_ITEM").Value & ")")
                    Id_Item = Id_Item + 1
                    TbMateriais.MoveNext()
                End While
            End If
            TbMateriais.Close()
            TbMateriais = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Centres two header cells and turns off column generation. Shown calls it before binding, so
    ''' the grid keeps its designed columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL_TROCA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "nMivorio"
#Region "Funcionamento Padrão das Telas"
    ''' <summary>
    ''' Closes whichever recordsets are still open and drops the references before Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Item_Troca_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMateriais_Troca.State = 1 Then TbMateriais_Troca.Close()
            TbMateriais_Troca = Nothing
            If TbMateriais_Fornecedor_Total.State = 1 Then TbMateriais_Fornecedor_Total.Close()
            TbMateriais_Fornecedor_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches every editing action from its shortcut key. Toolbar buttons reach this handler
    ''' through SendKeys, so guards and prompts are shared between keys and clicks.
    ''' </summary>
    Private Sub frm_Materiais_Item_Troca_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Cd_Novo 'Novo Registro
                    ' Keys pressed with Shift are ignored, so Shift combinations do not trigger
                    ' the actions.
                    If e.Shift = False Then
                        e.Handled = False
                        If txt_Produto.Enabled Then txt_Produto.Focus()
                        Call Novo(0)
                    End If
                Case Cd_Salvar 'Salvar
                    If e.Shift = False Then
                        e.Handled = False
                        Call Gravar(0)
                    End If
                Case Cd_Imprimir
                    If e.Shift = False Then
                        e.Handled = False
                        Call Relatorio()
                    End If
                Case Cd_Editar 'Editar Registro
                    If e.Shift = False Then
                        e.Handled = False
                        Call Alterar()
                    End If
                Case Cd_Excluir 'Excluir
                    If e.Shift = False Then
                        e.Handled = False
                        Call Excluir()
                    End If
                Case Cd_Cancelar 'Cancelar
                    If e.Shift = False Then
                        e.Handled = False
                        If txt_Produto.Enabled Then txt_Produto.Focus()
                        Call Cancelar()
                    End If
                Case Cd_InfoTab 'Informacoes Técnicas das Tabelas
                    If e.Shift = False Then
                        e.Handled = False
                        Call Informacao_Tabelas(Me, "TBL_MATERIAIS_ITEM_TROCA", "SEL_MATERIAIS_ITEM_TROCA")
                    End If
                Case Cd_Sair 'Sair
                    If e.Shift = False Then
                        e.Handled = False
                        ' Closing raises FormClosing, which may prompt to save or cancel the
                        ' close.
                        Me.Close()
                        Exit Select
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_Item_Troca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every keypress on the form is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another registration screen opened this form with a record code, the grid columns are
    ''' set up and only that record is loaded; the parent product and maximising are skipped.
    ''' </summary>
    Private Sub frm_Materiais_Item_Troca_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Alinha_Header() : Call Localizar() : Exit Sub
            End Select
            ' The header must come before the grid, since the grid query filters on ed_Produto.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: permissions load first because Novo(0) at the end calls Controla_Botoes,
    ''' which reads TbPermissoes.
    ''' </summary>
    Private Sub frm_Materiais_Item_Troca_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            ' A client-side cursor gives the true RecordCount that Localizar tests.
            With TbMateriais_Troca
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbMateriais_Fornecedor_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users allowed to alter get the unsaved-record prompt, and only while Editar is disabled
    ''' (new or edit mode).
    ''' </summary>
    Private Sub frm_Materiais_Item_Troca_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Dim Resposta As Integer
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Resposta = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                    Select Case Resposta
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' After Yes or No, any remaining error icon cancels the close so the problem stays
                ' visible.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Controle da Barra de Menu"
    ''' <summary>
    ''' Sends the key found by Busca_Descricao_Tecla for Cd_Novo, so the click runs through KeyDown
    ''' like the shortcut. The other buttons below work the same way.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Grid"
    ''' <summary>
    ''' Opens the clicked grid row's record and remembers its index for later reselection.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The CD_ID column value becomes the id that Localizar loads.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Produto"
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Fornecedor.", 1)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is passed through Numeros before it reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key opens the material search, the same as clicking btn_Produto.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the typed code in TBL_MATERIAIS and shows its description, or flags the code as not
    ''' found.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' A box still showing txt_DescCampo's text is not validated.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Produto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()
                Dim TbFornecedor As Recordset = New ADODB.RecordsetClass
                With TbFornecedor
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim SQL As String
                SQL = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Val(txt_Produto.Text)
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbFornecedor, SQL)
                SQL = String.Empty
                If TbFornecedor.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Setting Cancel keeps focus in the box until a valid code is entered.
                    e.Cancel = True
                Else
                    lbl_Produto.Text = TbFornecedor!DS_MATERIAL
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbFornecedor.Close()
                TbFornecedor = Nothing
            Else
                ' Non-numeric text clears the description and sets an error but does not cancel,
                ' so focus may leave. Gravar then refuses to save because the error icon is still
                ' set.
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome records this form's name before frm_PesqMateriais is opened.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Validar e Formatar"
    Private Sub txt_VlAdicionalTroca_GotFocus(sender As Object, e As EventArgs) Handles txt_VlAdicionalTroca.GotFocus
        Call ComFocus(Me, txt_VlAdicionalTroca, "Valor Adicional da Troca.", 0)
    End Sub
    Private Sub txt_VlAdicionalTroca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlAdicionalTroca.KeyPress
        ' NumerosD receives the typed character together with the box's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlAdicionalTroca_LostFocus(sender As Object, e As EventArgs) Handles txt_VlAdicionalTroca.LostFocus
        Call SemFocus(Me, txt_VlAdicionalTroca, 1)
    End Sub
    Private Sub txt_VlAdicionalTroca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlAdicionalTroca.Validating
        Try
            ' A box still showing txt_DescCampo's text is left unformatted.
            If txt_VlAdicionalTroca.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlUnitario_Troca_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Troca.GotFocus
        Call ComFocus(Me, txt_VlUnitario_Troca, "Valor Unitário da Troca.", 0)
    End Sub
    Private Sub txt_VlUnitario_Troca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario_Troca.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlUnitario_Troca_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Troca.LostFocus
        Call SemFocus(Me, txt_VlUnitario_Troca, 1)
    End Sub
    Private Sub txt_VlUnitario_Troca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario_Troca.Validating
        Try
            If txt_VlUnitario_Troca.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces non-numeric text in either value box with 0 and then applies the Standard pattern.
    ''' Under en-US settings, 1234.5 is shown as 1,234.50, and under pt-BR as 1.234,50.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(txt_VlUnitario_Troca.Text) Then
                txt_VlUnitario_Troca.Text = 0
            End If
            If Not IsNumeric(txt_VlAdicionalTroca.Text) Then
                txt_VlAdicionalTroca.Text = 0
            End If
            txt_VlUnitario_Troca.Text = Format(txt_VlUnitario_Troca.Text, "Standard")
            txt_VlAdicionalTroca.Text = Format(txt_VlAdicionalTroca.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#End Region
End Class
