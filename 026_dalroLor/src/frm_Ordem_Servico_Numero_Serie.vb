' Maintains the serial numbers recorded against one product line of a service order, reading the
' order and item from the open product-line form and storing each serial as a row of
' TBL_ORDEM_SERVICO_NUMEROS_SERIE. Toolbar buttons only send the matching hotkey, so every action
' runs through the KeyDown handler, which dispatches to Novo, Gravar, Alterar, Excluir, Cancelar
' and Relatorio. Controla_Botoes switches the form between new, edit and view modes from the
' permission flags read at load, and in view mode logs changed field values. Gravar and Localizar
' share the TbSerie recordset and both end by reloading the record and the grid. Deleting a serial
' renumbers the remaining items so their numbers stay consecutive.
Imports ADODB
Public Class frm_Ordem_Servico_Numero_Serie

    ''' <summary>
    ''' Recordset for the serial rows. Localizar opens it on a single item and Gravar opens it on
    ''' all items of the order line when it is closed, so an edit writes to the row Localizar left
    ''' current. Novo(2) closes it so the next save reopens it fresh.
    ''' </summary>
    Dim TbSerie As New Recordset
    ''' <summary>
    ''' Permission row for this form and user. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read
    ''' by Controla_Botoes, Relatorio and FormClosing, so it has to be filled in Load before any of
    ''' them runs.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Grid row index to reselect after a reload. It is set by a double-click on the grid and
    ''' lowered by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Sum of NR_QUANTIDADE for this order line, computed once in Load. FormClosing compares the
    ''' grid row count with it to warn when fewer serials than units were entered.
    ''' </summary>
    Dim Nr_Total_Itens_NF As Integer
    ''' <summary>
    ''' Snapshot of the screen values taken in view mode. A length of 1 means no snapshot has been
    ''' taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous view. Change logging compares it with Vetor_Dados_Atual, and it
    ''' is reset to length 1 whenever a new entry starts.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Reads the permission row for this form name and the current user into TbPermissoes. When all
    ''' three flags are False it appends the read-only suffix to the window title. Errors are passed
    ''' to Trata_Erros rather than raised.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As System.Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                ' Filters the permissions view by the form's Name and the global user code, so the
                ' permission row is specific to this form and this user.
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
            End With
            ' Adds the read-only marker only when the user can neither add, delete nor change
            ' records.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Gives the toolbar and its buttons images from the main form's shared image list, picked by
    ''' fixed index positions.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets button and field state for a mode: 1 starts a new entry, 3 enables editing of the
    ''' loaded item, and 4 is the view state after a load or save. A user with none of the three
    ''' permissions is locked out of every mode by the early exit.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' Read-only users get only the Habilita_Campo(2) call and all four action buttons
            ' disabled, whatever Comando was passed.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                Exit Sub
            End If
            Select Case Comando
                Case 1
                    ' A new entry can be saved or discarded only with insert permission. Without
                    ' it the fields go through Habilita_Campo(2) and Save and Delete stay off.
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If
                    ' Starting a new entry clears both snapshots, so the first view after the next
                    ' save only takes a baseline and logs nothing.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    ' Refreshes the order, client and product header from the parent forms for the
                    ' new entry.
                    Carrega_Dados_Cabecalho()
                    frm_Principal.ErrorProvider.Clear()
                Case 3
                    ' Edit mode needs alter permission. Without it nothing changes and the buttons
                    ' stay as they were in view mode.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        ' Delete while editing depends separately on delete permission.
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True
                    End If
                Case 4
                    ' View mode: Save, Delete and Cancel are always disabled. New and Edit follow
                    ' the insert and alter flags.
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
                    frm_Principal.ErrorProvider.Clear()
                    ' Captures the values now on screen. If an earlier snapshot exists (length
                    ' above 1), the differences are written to the change history keyed by
                    ' lbl_Item. For example, loading item 2 only stores the baseline, while
                    ' editing and saving it reaches this point again through Localizar and logs
                    ' what changed.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO_NUMEROS_SERIE", lbl_Item.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the serial report for the current order and offers to save first. If the header has
    ''' no numeric order number, it tries a save, and that save refills the header through
    ''' Localizar; if the order number is still missing, nothing is printed.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(ed_Lancamento.Text) = False Then
                Gravar(0)
                If IsNumeric(ed_Lancamento.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Restricts the report to the serials of this order number. CLng fails on non-numeric
            ' text, and the first check prevents that case.
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO_NUMEROS_SERIE.CD_ORDEM} = " & CLng(ed_Lancamento.Text)
            Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only when the Edit button is enabled, so the hotkey has no effect in new
    ''' mode or without permission.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = True Then
                Controla_Botoes(3)
                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes. A loaded item is reread from the database by its item number;
    ''' otherwise the form is reset to a blank new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Item.Text) Then
                Codigo_Pesquisado = lbl_Item.Text
                Call Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded serial after confirmation, or abandons an unsaved new entry. Both paths
    ''' then reload the grid and start a fresh entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A numeric lbl_ID means the row exists in the database. The confirmation defaults to
            ' No so that pressing Enter does not delete.
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Série : " & txt_Serie.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Loading_Inicia(False)
                ' Deletes by the identity column CD_ID instead of the item number, then renumbers
                ' the remaining items. Linha_Atual drops by one so the grid reselects the
                ' neighbouring row; for example, row 2 becomes row 1.
                Call Deleta_Dados("TBL_ORDEM_SERVICO_NUMEROS_SERIE", "(CD_ID = " & CLng(lbl_ID.Text) & ")")
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            Call Carrega_Grid_Itens()
            ' Comando 2 skips the save prompt and closes TbSerie, so the next save opens a fresh
            ' recordset for the new row.
            Call Novo(2)
            If txt_Serie.Enabled = True Then
                txt_Serie.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the serial for the current order line, inserting when lbl_Item is empty
    ''' and updating the loaded row otherwise. It then reloads the saved item and the grid. The
    ''' Comando argument is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' A disabled Save button blocks the save. Callers such as Novo test that the button is
            ' still enabled afterwards to see whether the save went through.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Sends a Tab keystroke so the focused field loses focus and its Validating handler
            ' can set or clear its error before the checks below. The following DoEvents lets the
            ' keystroke be processed.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Trim(txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Verifica_Numero_Serie checks the serial against the product and the grid. A False
            ' result stops the save without the generic message.
            If Verifica_Numero_Serie(frm_Ordem_Servico_Produtos.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) = False Then
                Exit Sub
            End If
            ' Any field still marked in the shared ErrorProvider blocks the save and moves focus
            ' to the first marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            Dim Sql As String
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbSerie
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    ' The recordset is opened on every serial of this order line with a dynamic
                    ' cursor and pessimistic locking (ADO values 2, 2), so that AddNew can append
                    ' to it.
                    Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE WHERE (CD_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Ordem.Text) & ") AND (CD_ITEM_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Item.Text) & ")"
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                End If
                Dim Cd_Item As String = lbl_Item.Text
                ' A non-numeric item number marks a new row. Its number is taken from
                ' Busca_MaxItem over the same order line, and the creating user is recorded only
                ' on insert.
                If IsNumeric(lbl_Item.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_NUMEROS_SERIE", "(CD_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Ordem.Text) & ") AND (CD_ITEM_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Item.Text) & ")")
                End If
                ' These fields are written on insert and on update, so the product data always
                ' mirrors what the parent form currently shows.
                .Fields("CD_ORDEM").Value = frm_Ordem_Servico_Produtos.ed_Ordem.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = Cd_Item
                .Fields("CD_ITEM_ORDEM").Value = frm_Ordem_Servico_Produtos.ed_Item.Text
                .Fields("CD_MATERIAL").Value = frm_Ordem_Servico_Produtos.txt_Produto.Text
                .Fields("DS_MATERIAL").Value = frm_Ordem_Servico_Produtos.lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = frm_Ordem_Servico_Produtos.lbl_Unidade.Text
                .Fields("NR_QUANTIDADE_ORDEM").Value = CDbl(frm_Ordem_Servico_Produtos.txt_NrQuantidade.Text)
                .Fields("DS_NR_SERIE").Value = txt_Serie.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
                ' Puts the item number, new or kept, back on the form; Localizar and the change
                ' log use it.
                lbl_Item.Text = Cd_Item
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Only a new row lacks an ID, which is fetched as the table's last identity after the
            ' insert.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_ORDEM_SERVICO_NUMEROS_SERIE")
            End If
            ' Rereads the saved row, which also sets view mode and logs any changes, then
            ' refreshes the list.
            Codigo_Pesquisado = lbl_Item.Text
            Call Localizar()
            Call Carrega_Grid_Itens()
            ' With the global option set, sends the New hotkey after each save so another serial
            ' can be typed straight away.
            If Variaveis.X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, pending edits on a positioned open recordset are cancelled (state 1 is
            ' open), so an unsaved AddNew or edit does not carry into the next save.
            If TbSerie.State = 1 AndAlso Not TbSerie.BOF AndAlso Not TbSerie.EOF Then TbSerie.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item whose number is in the global Codigo_Pesquisado for the current order line,
    ''' then refreshes the header and grid and switches to view mode. Zero means nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            ' Type_Cast runs before the fill, and each field below is set only when the database
            ' value is present.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            Dim Sql As String
            With TbSerie
                ' The recordset is always reopened, so it holds only the row requested now.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
                Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_NUMEROS_SERIE WHERE (CD_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Ordem.Text) & ") AND (CD_ITEM = " & CLng(Codigo_Pesquisado) & ") AND (CD_ITEM_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Item.Text) & ")"
                .Open(Sql, , 2, 2)
                ' The global is reset straight after the query, so a later call does not reload
                ' the same item by mistake.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                ' When no row matches, the form goes to view mode. Loading_Fim is called here
                ' because this path never reaches Carrega_Grid_Itens, which normally ends the
                ' loading indicator.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    lbl_Item.Text = .Fields("CD_ITEM").Value
                End If
                If IsDBNull(.Fields("DS_NR_SERIE").Value) = False Then
                    txt_Serie.Text = .Fields("DS_NR_SERIE").Value
                End If
                If IsDBNull(.Fields("DS_OBS").Value) = False Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
            End With
            ' Header, grid and mode are refreshed in this order so that the snapshot taken by
            ' Controla_Botoes(4) includes the filled header.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(Comando As Byte)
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
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                With TbSerie
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then
                        .Close()
                    End If
                End With
            End If
            Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies order number, client, issue date, user, product, item and quantity from the parent
    ''' order forms, so those forms must still hold the current order line while this form is open.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Lancamento.Text = frm_Ordem_Servico_Produtos.ed_Ordem.Text
            ed_Cliente.Text = frm_Ordem_Servico_Produtos.ed_Fornecedor.Text
            lbl_Cliente.Text = frm_Ordem_Servico_Produtos.lbl_Fornecedor.Text
            ed_DtEmissao.Text = frm_Ordem_Servico.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Ordem_Servico_Produtos.lbl_Usuario.Text
            ed_Produto.Text = frm_Ordem_Servico_Produtos.txt_Produto.Text
            lbl_Produto.Text = frm_Ordem_Servico_Produtos.lbl_Produto.Text
            ed_Item.Text = frm_Ordem_Servico_Produtos.ed_Item.Text
            ed_NrQuantidade.Text = frm_Ordem_Servico_Produtos.txt_NrQuantidade.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the CD_ITEM values of this order line as 1, 2, 3... in their current order. For
    ''' example, items 1, 2 and 4 left after deleting 3 become 1, 2 and 3, because the ascending
    ''' walk lowers each number only into a gap.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tb As New ADODB.Recordset
            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                Dim Sql As String = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE WHERE (CD_ORDEM = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Item.Text) & ") ORDER BY CD_ITEM"
                ' A client-side cursor (ADO location 3) gives a usable RecordCount and keeps the
                ' walk over a local copy while the UPDATEs go straight to the connection.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    Dim ItemAux As Integer = 1
                    .MoveFirst()
                    While Not .EOF
                        ' Each UPDATE targets the old item number read from the local copy and
                        ' sets the running counter.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE SET CD_ITEM = " & ItemAux & " WHERE (CD_ORDEM = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Item.Text) & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")
                        ItemAux = ItemAux + 1
                        .MoveNext()
                    End While
                End If
                .Close()
                Tb = Nothing
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with all serials of the current order line, ordered by item number, through a
    ''' BindingSource over a DataSet table. Afterwards it reselects the remembered row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As DataSet = New DataSet()
            Dim Dt As BindingSource = New BindingSource()
            Dim Sql As String = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_NUMEROS_SERIE WHERE (CD_ORDEM = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Item.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            ' Set_Data_Pesquisa fills the DataSet under the table name, and the same name is used
            ' below as the DataMember.
            Set_Data_Pesquisa(Sql, ds, "SEL_ORDEM_SERVICO_NUMEROS_SERIE", 0)
            Dt.DataSource = ds
            Dt.DataMember = ds.Tables("SEL_ORDEM_SERVICO_NUMEROS_SERIE").TableName
            dgv_Detalhamento.DataSource = Dt
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Only a positive index is reselected; row 0 stays as the grid's default
                ' selection, and a negative value left by a delete is ignored.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            ' Ends the loading indicator started here and also the ones started by Localizar and
            ' Gravar.
            Loading_Fim(False)
            Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the header of the second column and keeps the grid from adding columns for every
    ''' field of the bound view.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Menus"

    ''' <summary>
    ''' Closes both recordsets if open and releases them before handing the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Numero_Serie_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' libere a conexão //
            If TbSerie.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbSerie.Close()
            End If
            TbSerie = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Guards closing: warns when fewer serials than ordered units were entered, then offers to
    ''' save pending work. The close is cancelled if errors remain.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Numero_Serie_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' For example, with an order quantity of 3 and 2 grid rows the user must confirm; the
            ' default answer keeps the form open.
            If dgv_Detalhamento.RowCount < Nr_Total_Itens_NF Then
                If MsgBox("A Quantidade de Números de Série Cadastradas é Inferior a Quantidade de Produtos da Ordem de Serviço!" & vbCrLf & "Confirma Fechar Cadastro de Séries?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' The save prompt appears only for users allowed to alter and only while a record is
            ' being entered or edited (Edit disabled). Cancel is the default answer.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            '
                            ' impede que o sistema trave //
                            '
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                End If
                ' After a Yes, a failed save leaves error marks and keeps the form open. After a
                ' No, the marks were cleared above, so closing goes on.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the configured hotkeys. The toolbar buttons reach it too, by sending
    ''' the same keys. Each key acts only without Shift.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Numero_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If
                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the serial box before cancelling, so a field left with an error
                ' gets validated first.
                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If
                Call Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_NUMEROS_SERIE", "SEL_ORDEM_SERVICO_NUMEROS_SERIE")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Numero_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo(0) calls Controla_Botoes, and TbSerie
    ''' needs its connection and client cursor before Gravar or Localizar open it.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Numero_Serie_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            TbSerie.ActiveConnection = ConexaoBd.CnBanco
            TbSerie.CursorLocation = 3
            ' Total units of this order line, used only in the closing check.
            Nr_Total_Itens_NF = Sum_Campo_Tabela("NR_QUANTIDADE", "TBL_ORDEM_SERVICO_ITENS", "(CD_ORDEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Ordem.Text) & ") AND (CD_ITEM = " & CLng(frm_Ordem_Servico_Produtos.ed_Item.Text) & ")")
            '*************************************************
            ' Gerar a Tabela Temporária de Pesquisa //
            '*************************************************
            Call Gera_Dados_Numeros_Series()
            ' Starts the form in new-entry mode.
            Call Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos"

    Private Sub txt_Serie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.GotFocus
        ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub

    Private Sub txt_Serie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Serie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.LostFocus
        SemFocus(Me, txt_Serie, 1)
    End Sub

    Private Sub txt_Serie_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            ' Skips validation while the box holds the text in txt_DescCampo.
            If txt_Serie.Text = txt_DescCampo Then
                Exit Sub
            End If
            If Trim(txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' When the serial passes Verifica_Numero_Serie, its observation is taken from the
            ' temporary serial table for this material. Single quotes are doubled so that the
            ' serial fits inside the SQL string literal.
            If Verifica_Numero_Serie(frm_Ordem_Servico_Produtos.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) = True Then
                txt_OBS.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_OBS", "DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE", "(DS_NR_SERIE = '" & Replace(txt_Serie.Text, "'", "''") & "') AND (CD_MATERIAL = " & CLng(frm_Ordem_Servico_Produtos.txt_Produto.Text) & ")", "", "")
            Else
                txt_OBS.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the observation field offers to save the item, defaulting to No.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
            End If
        End If
    End Sub

#End Region

#Region "Botões"

    ''' <summary>
    ''' Each toolbar button sends its action's hotkey, so the button and the keyboard share one code
    ''' path in the KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub txt_Serie_TextChanged(sender As Object, e As EventArgs) Handles txt_Serie.TextChanged

    End Sub

    ''' <summary>
    ''' Runs after Load. When opened from a search with a pending item number, it loads that item
    ''' and leaves the window size alone. Otherwise it fills the header and the list and maximizes
    ''' the window.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Numero_Serie_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            Call Alinha_Header()
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
                Exit Sub
            End If
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            '
            ' carrega o máximo na primeira vez que carrega o Form //
            '
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the change-history search only when an item is loaded. frm_Nome tells that form which
    ''' screen called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        'Janela de Histórico de Alterações //
        If IsNumeric(lbl_Item.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row by its item number and remembers the row index, so the grid
    ''' reselects it after Localizar reloads the list.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the available-serials search with this form set as the caller in frm_Nome.
    ''' </summary>
    Private Sub btn_Numero_Serie_Disponivel_Click(sender As Object, e As EventArgs) Handles btn_Numero_Serie_Disponivel.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqNumero_Serie, "", False, False)
    End Sub
End Class
