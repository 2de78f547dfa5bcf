''' <summary>
''' Edits the quantity-discount tiers of the material open in frm_Materiais: each tier row holds a
''' starting quantity, a final quantity and a discount percentage, keyed by the material code and an
''' item number. Toolbar buttons only send the matching shortcut key, so every action runs through
''' the form's KeyDown handler, which dispatches to Novo, Gravar, Alterar, Excluir, Cancelar,
''' Relatorio or Close. Localizar loads one tier into the fields and reloads the grid, Gravar writes
''' the fields back through the shared recordset TbMateriais_Desconto_Quantidade, and
''' Controla_Botoes sets button and field state after each step from the permission row in
''' TbPermissoes. Load must run first, because it fills TbPermissoes and binds the recordset to the
''' connection before Novo(0) and every later call reads them.
''' </summary>
Public Class frm_Materiais_Desconto_Quantidade

#Region "Variaveis Globais"

    ''' <summary>
    ''' Recordset shared by the save and load paths. Load binds it to the connection, Localizar
    ''' reopens it on the tier being viewed, Gravar updates that open row or opens the table and
    ''' adds a row, and Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbMateriais_Desconto_Quantidade As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load. Controla_Botoes, Relatorio and
    ''' FormClosing read its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, so it must be open before any
    ''' of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Index of the grid row last double-clicked. Carrega_Grid_Itens reselects it after a reload,
    ''' and Excluir moves it up by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Field-value snapshots used for change history. Controla_Botoes(4) captures the current one,
    ''' compares it with the previous one when that holds more than one element, then keeps it as
    ''' the previous one for the next load.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#End Region

#Region "Funções e Subrotinas"

    ''' <summary>
    ''' Opens TbPermissoes on the permissions view, filtered by this form's name and the user code.
    ''' When the row grants none of include, delete or alter, it appends a read-only suffix to the
    ''' window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim Sql As String = ""
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                'Permissão Formularios
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " &
                    "(DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                ' An empty result leaves the recordset at EOF, so reading a field raises an error
                ' and the Catch reports it.
                If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Points the toolbar and each button at images in frm_Principal's shared list by fixed index,
    ''' so reordering that list changes these icons.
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
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a blank new tier, 3 unlocks the loaded tier for editing, and 4 returns to
    ''' view mode after a load; any other value only updates the status text. When the user has none
    ''' of the three rights, Comando is ignored and everything stays locked.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False : btn_Salvar.Enabled = False : btn_Editar.Enabled = False : btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True : btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False : btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element makes the length test in case 4
                        ' fail on the next load. The first view after a new tier is saved
                        ' therefore writes no history against an unrelated earlier record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False : btn_Editar.Enabled = False : btn_Cancelar.Enabled = True
                        Formata_Campos()
                        If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
                        ' Proposes the next item number from Busca_MaxItem over this material's
                        ' rows, using the material code in the parent form's field.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_DESCONTO_QUANTIDADE", "CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text))
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without the alter right, case 3 changes nothing, so the fields stay
                        ' locked.
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True : btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' View mode: fields locked, Save, Delete and Cancel off, and New and Edit
                    ' enabled only for users holding the matching right.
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
                        btn_Excluir.Enabled = False : btn_Cancelar.Enabled = False
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                        ' Example: the first load after Novo sees a one-element previous snapshot,
                        ' so it only stores the current values. After Alterar and Gravar,
                        ' Localizar reaches this case again, and Grava_Vetor_Dados_Tela receives
                        ' the pre-edit and post-edit arrays for the record in lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_DESCONTO_QUANTIDADE", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A tier without a numeric ID is saved first, and the report is abandoned if the save left no
    ''' ID. For an existing tier in edit mode (Edit disabled), a user with the alter right is asked
    ''' whether to save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            ElseIf TbPermissoes("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' 36 asks a Yes/No question; 6 is the Yes answer.
                    If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then Gravar(0)
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report formula limits output to the material code shown in ed_Material.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_MATERIAL} = " & ed_Material.Text
            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Edit button's state, set by Controla_Botoes from the permissions, gates this method, so
    ''' the shortcut key cannot unlock fields the button would not.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits by reloading the stored tier when an ID exists, or clears the form for a
    ''' fresh tier when none does.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads Codigo_Pesquisado as the item number and resets it to 0 after
                ' querying.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded tier after confirmation, renumbers the rest and reloads the grid. On an
    ''' unsaved tier it only confirms dropping the entry; both paths end with a blank new tier.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                ' 36 + 256 gives a Yes/No question with No as the default button; 7 is No, so
                ' pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", 36 + 256, My.Application.Info.Title) = 7 Then Exit Sub
                Loading_Inicia(False)
                Deleta_Dados("TBL_MATERIAIS_DESCONTO_QUANTIDADE", "(CD_MATERIAL = " & Val(ed_Material.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' The reloaded grid selects the row above the deleted one. Example: deleting row 0
                ' gives -1, which Carrega_Grid_Itens skips because it only reselects indexes above
                ' 0.
                Linha_Atual -= 1
                ' Renumbering runs before the grid reload so the grid shows contiguous item
                ' numbers.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", 36 + 256, My.Application.Info.Title) = 7 Then Exit Sub
            End If
            Carrega_Grid_Itens()
            ' Novo(2) closes the shared recordset so the next Gravar opens a fresh one instead of
            ' writing to the row just deleted.
            Novo(2)
            If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(Comando As Byte)
        Try
            ' The Save button's state gates the save, so a locked or read-only form cannot write.
            If btn_Salvar.Enabled = False Then Exit Sub
            Dim Sql As String = ""
            ' The TAB leaves the current field so its Validating handler runs Formata_Campos. The
            ' DoEvents below lets that key be processed before the field values are read.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbMateriais_Desconto_Quantidade
                ' A closed recordset (state 0) is opened on the table filtered to material code 0,
                ' giving AddNew an updatable recordset with the table's columns.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_MATERIAIS_DESCONTO_QUANTIDADE WHERE (CD_MATERIAL = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                    Sql = String.Empty
                End If
                ' No numeric ID means a new tier: a row is added and the creating user is stored.
                ' Otherwise the row Localizar left current is overwritten.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_MATERIAL").Value = ed_Material.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' CDbl raises on text that is not a number; the Catch then cancels the pending
                ' row. Formata_Campos normally turns such text into 0 first.
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("NR_QUANTIDADE_FINAL").Value = CDbl(txt_NrQuantidadeFinal.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Not IsNumeric(lbl_ID.Text) Then
                ' The new tier's CD_ID is taken from the recordset after Update and marks the form
                ' as holding a saved record.
                lbl_ID.Text = TbMateriais_Desconto_Quantidade("CD_ID").Value
                ' Both branches reload the saved tier, so the fields, grid and history snapshot
                ' reflect stored values and Controla_Botoes(4) locks the form.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, a pending add or edit is cancelled when the recordset is open (state 1)
            ' and positioned on a row, so the next save does not carry the failed values.
            If TbMateriais_Desconto_Quantidade.State = 1 AndAlso Not TbMateriais_Desconto_Quantidade.BOF AndAlso Not TbMateriais_Desconto_Quantidade.EOF Then TbMateriais_Desconto_Quantidade.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the tier whose item number is in Codigo_Pesquisado for the material open in the parent
    ''' form. A zero code loads nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim Sql As String
            With TbMateriais_Desconto_Quantidade
                ' Opening an ADO recordset that is already open raises an error, so it is closed
                ' first.
                If .State = 1 Then .Close()
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_DESCONTO_QUANTIDADE WHERE " &
                      "(CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                ' Reset right after the query so a stale code cannot trigger another load.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                ' With no matching row, the form only returns to view mode, and the fields keep
                ' whatever they held.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each field is copied only when its value is numeric or a date. A null, such as a
                ' missing DT_ATUALIZACAO, leaves the control's earlier text in place.
                If IsNumeric(TbMateriais_Desconto_Quantidade("CD_ID").Value) Then lbl_ID.Text = TbMateriais_Desconto_Quantidade("CD_ID").Value
                If IsNumeric(TbMateriais_Desconto_Quantidade("CD_ITEM").Value) Then ed_Item.Text = TbMateriais_Desconto_Quantidade("CD_ITEM").Value
                If IsNumeric(TbMateriais_Desconto_Quantidade("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = TbMateriais_Desconto_Quantidade("NR_QUANTIDADE").Value
                If IsNumeric(TbMateriais_Desconto_Quantidade("NR_QUANTIDADE_FINAL").Value) Then txt_NrQuantidadeFinal.Text = TbMateriais_Desconto_Quantidade("NR_QUANTIDADE_FINAL").Value
                If IsNumeric(TbMateriais_Desconto_Quantidade("PR_DESCONTO").Value) Then txt_PrDesconto.Text = TbMateriais_Desconto_Quantidade("PR_DESCONTO").Value
                If IsDate(TbMateriais_Desconto_Quantidade("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbMateriais_Desconto_Quantidade("DT_CADASTRO").Value
                If IsDate(TbMateriais_Desconto_Quantidade("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbMateriais_Desconto_Quantidade("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' Login names of the creating and last-updating users come from the view's joins;
                ' nulls leave the labels unchanged.
                If Not IsDBNull(TbMateriais_Desconto_Quantidade("DS_LOGIN").Value) Then lbl_Usuario.Text = TbMateriais_Desconto_Quantidade("DS_LOGIN").Value
                If Not IsDBNull(TbMateriais_Desconto_Quantidade("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbMateriais_Desconto_Quantidade("DS_LOGINAT").Value
            End With

            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            ' This call comes last so the history snapshot it takes includes the values just
            ' loaded.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: the New button's state gates it, and in edit mode (Edit
    ''' disabled) it offers to save first. Comando 2 closes the shared recordset before clearing the
    ''' form.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then
                        Gravar(0)
                        ' Gravar ends with Localizar, which disables Save. Save still enabled here
                        ' means the save failed, so the unsaved values are kept.
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then If TbMateriais_Desconto_Quantidade.State = 1 Then TbMateriais_Desconto_Quantidade.Close()

            Type_Cast(Me)
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the header from the parent form. The date falls back to the server date when the
    ''' parent's registration label does not hold a valid date.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Material.Text = frm_Materiais.txt_Codigo.Text
            lbl_Material.Text = frm_Materiais.txt_Material.Text
            If IsDate(frm_Materiais.lbl_DtCadastro.Text) Then
                ed_DtEmissao.Text = Format(CDate(frm_Materiais.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If
            ed_Usuario.Text = frm_Materiais.lbl_Usuario.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new DataSet and BindingSource on every call, so the grid always shows every tier of
    ''' the material in item order as stored.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim bi_Dtsource As New BindingSource
            Dim Dataset As New DataSet, Resultado_Dados = String.Empty
            Dim Sql = "SELECT * FROM DBO.SEL_MATERIAIS_DESCONTO_QUANTIDADE WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(Sql, Dataset, "SEL_MATERIAIS_DESCONTO_QUANTIDADE", 0)
            bi_Dtsource.DataSource = Dataset
            bi_Dtsource.DataMember = Dataset.Tables("SEL_MATERIAIS_DESCONTO_QUANTIDADE").TableName
            dgv_Detalhamento.DataSource = bi_Dtsource

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If
            Loading_Fim(False)
            Resultado_Dados = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers this material's tiers 1..n after a delete. For example, items 1, 2, 4 become 1, 2,
    ''' 3. The rows are read in item order, so no new number reaches an item not yet renumbered and
    ''' each UPDATE matches only the row it is for.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            ' A client-side cursor keeps the item numbers read when the query opened. Each
            ' UPDATE's WHERE therefore uses the row's old number even after earlier rows were
            ' renumbered.
            Dim RsTmp As ADODB.Recordset = New ADODB.Recordset
            Dim Sql As String
            With RsTmp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * " &
                      "FROM DBO.TBL_MATERIAIS_DESCONTO_QUANTIDADE " &
                      "WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTmp, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    Dim Item As Integer = 1
                    .MoveFirst()
                    While Not .EOF
                        ' Each UPDATE matches on the material code and the item number read from
                        ' the snapshot.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_DESCONTO_QUANTIDADE SET " &
                                                  "CD_ITEM = " & Item & " WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Item += 1
                        .MoveNext()
                    End While
                End If
                .Close()
                RsTmp = Nothing
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Text that is not a number becomes 0, then all three fields take the "Standard" named format:
    ''' thousands separators and two decimals, so 1500 shows as 1,500.00 under a US culture. Each
    ''' field's Validating and the Enter key in the discount field run it.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 0
            If Not IsNumeric(txt_NrQuantidadeFinal.Text) Then txt_NrQuantidadeFinal.Text = 0
            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0

            txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")
            txt_NrQuantidadeFinal.Text = Format(txt_NrQuantidadeFinal.Text, "Standard")
            txt_PrDesconto.Text = Format(CDbl(txt_PrDesconto.Text), "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows run this before any data is bound, so the four named columns must already exist in the
    ''' grid. With AutoGenerateColumns off, later bindings fill those columns instead of adding new
    ''' ones.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botoes da Janela"
    ''' <summary>
    ''' Closes both recordsets (state 1 is open), drops them and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Desconto_Quantidade_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMateriais_Desconto_Quantidade.State = 1 Then TbMateriais_Desconto_Quantidade.Close()
            TbMateriais_Desconto_Quantidade = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatch point for the shortcut keys held in the Cd_ variables, pressed without
    ''' Shift. The toolbar buttons send these same keys, so clicks and keystrokes follow one path.
    ''' </summary>
    Private Sub frm_Materiais_Desconto_Quantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And Not e.Shift Then
                e.Handled = False
                If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
                Novo(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And Not e.Shift Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And Not e.Shift Then
                e.Handled = False
                Relatorio()
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And Not e.Shift Then
                e.Handled = False
                Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And Not e.Shift Then
                e.Handled = False
                Excluir()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And Not e.Shift Then
                e.Handled = False
                If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
                Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And Not e.Shift Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MATERIAIS_DESCONTO_QUANTIDADE", "SEL_MATERIAIS_DESCONTO_QUANTIDADE")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And Not e.Shift Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Materiais_Desconto_Quantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the registration form opens this form with an item code, that tier is loaded directly
    ''' and the method returns before maximizing. Otherwise the header and the full grid are shown.
    ''' </summary>
    Private Sub frm_Materiais_Desconto_Quantidade_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Alinha_Header()
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: Novo(0) reaches Controla_Botoes, which reads TbPermissoes, so the
    ''' permissions are loaded first. The recordset is bound to the connection so later Open calls
    ''' use it.
    ''' </summary>
    Private Sub frm_Materiais_Desconto_Quantidade_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbMateriais_Desconto_Quantidade
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the alter right are prompted, and only in edit mode (Edit disabled). 3 + 32
    ''' + 512 gives a Yes/No/Cancel question with Cancel as the default.
    ''' </summary>
    Private Sub frm_Materiais_Desconto_Quantidade_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case (MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", 3 + 32 + 512, My.Application.Info.Title))
                        ' 2 is Cancel, which keeps the form open.
                        Case 2
                            e.Cancel = True
                            Exit Sub
                        ' 6 is Yes, which saves before closing.
                        Case 6
                            Gravar(0)
                        ' 7 is No: error marks are cleared and, when the main MDI form is closing,
                        ' the form is disposed.
                        Case 7
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                    End Select
                End If
                ' Verifica_ErrorProvider's result decides whether the close is cancelled.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the New shortcut key so the click runs through the KeyDown dispatch.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the clicked tier's item number for Localizar and its row index so the grid reload
    ''' reselects that row.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a saved tier (numeric ID) opens the change-log search; frm_Nome is set to this
        ' form's name before it opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        ' ComFocus receives the hint text shown while the field has focus.
        ComFocus(Me, txt_NrQuantidade, "Informe a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' Each keystroke is passed through NumerosD with the field's current text, and its return
        ' value replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        ' Validating reformats all three numeric fields, not only this one.
        Formata_Campos()
    End Sub

    Private Sub txt_NrQuantidadeFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidadeFinal.GotFocus
        ComFocus(Me, txt_NrQuantidadeFinal, "Informe a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidadeFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidadeFinal.LostFocus
        SemFocus(Me, txt_NrQuantidadeFinal, 1)
    End Sub

    Private Sub txt_NrQuantidadeFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidadeFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidadeFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidadeFinal.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Informe o % de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Formata_Campos()
                ' Enter in the discount field formats the fields and offers to save the tier; 6 is
                ' Yes.
                If MsgBox("Confirma Gravar o Item?", 36, My.Application.Info.Title) = 6 Then Gravar(0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
