' Maintains the item rows (quantity, height, width) of one consumption table, whose header code is
' read from frm_Materiais_Ficha_Tecnica_Tabela_Consumo.lbl_Cod and copied into ed_Material. Load
' reads the user's permissions and starts a blank record through Novo(0). Shown then either
' locates a requested item or loads the header and the item grid. Toolbar buttons only send
' shortcut keys, and KeyDown routes each key to Novo, Gravar, Alterar, Excluir, Cancelar or
' Relatorio. Gravar writes through the TbTabela_Consumo_Itens recordset and reloads the row with
' Localizar, which ends in Controla_Botoes(4) to return to browse mode and log changes. lbl_ID
' holding a number marks a saved record, and the shared Codigo_Pesquisado carries the item number
' to Localizar.
Imports ADODB
Public Class frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the item being edited. Load sets its connection and client cursor. Localizar reopens
    ''' it on the view for one item, Gravar opens it itself whenever it is closed, and Novo closes
    ''' it so the next save adds a row instead of overwriting the last one located.
    ''' </summary>
    Private TbTabela_Consumo_Itens As Recordset = New Recordset
    ''' <summary>
    ''' One row of permission flags (X_INCLUIR, X_EXCLUIR, X_ALTERAR) for this form and user, filled
    ''' in Load before anything reads it; Controla_Botoes, Relatorio and FormClosing all depend on
    ''' it being open and positioned.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Grid row index remembered on double-click so Carrega_Grid_Itens can reselect that row after
    ''' reloading; Excluir moves it back one row.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots compared by Controla_Botoes(4); a one-element array means no snapshot has
    ''' been taken yet, so no change log is written.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            Me.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" _
                & " WHERE (DS_NOMEFORM = '" & Me.Name & "')" _
                & " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL) : SQL = vbNullString
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Icons are taken by fixed position from the main form's image list; a missing index throws,
    ''' and every button after it in this list keeps no image.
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
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 sets new-record mode, 3 edit mode, and 4 browse mode; any other value only updates
    ''' the status text. A user with none of the three rights gets locked fields and no write
    ''' buttons whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means the first browse after a
                        ' new record stores a snapshot but logs nothing, since there is no earlier
                        ' state to compare.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        If Me.txt_NrQuantidade.Enabled = True Then
                            Me.txt_NrQuantidade.Focus()
                        End If
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar
                        ' Without the alter right nothing changes here, so the buttons keep the
                        ' browse-mode state.
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If

                    Case 4 'Cancelar / Pesquisar / Deletar 
                        ' Browse mode: fields are locked and Novo and Editar follow the user's
                        ' rights, while Salvar, Excluir and Cancelar are always disabled.
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' The current screen is captured, and the change log is written only when
                        ' a previous snapshot exists. Example: Localizar shows a record and stores
                        ' snapshot A; the user edits and saves, Gravar calls Localizar again, and
                        ' this step compares the new snapshot B with A for lbl_ID, then keeps B
                        ' for the next comparison.
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Me.Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_TABELA_CONSUMO_ITENS", Me.lbl_ID.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        End If
                        Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual
                End Select
            End If
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints only a saved record. An unsaved one is saved first, and the method stops if lbl_ID is
    ''' still not numeric, for instance when validation blocked the save. A saved record in edit
    ''' mode (Editar disabled) is offered a save when the user has the alter right.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes!X_ALTERAR = True And Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            Me.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is built from the header code in ed_Material.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_TABELA} = " & Me.ed_Material.Text
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The shortcut key reaches here even when the button is disabled, so the button state
            ' is checked to keep permissions and mode in force.
            If Me.btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If Me.txt_NrQuantidade.Enabled = True Then
                Me.txt_NrQuantidade.Focus()
            End If
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database by its item number, discarding unsaved
            ' edits; an unsaved one has its fields reset and stays in new-record mode.
            If IsNumeric(Me.lbl_ID.Text) Then 'Cancelar alteração de cadastro
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
                Call Formata_Campos()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    Private Sub Excluir()
        Try
            ' Guarded by the button state because the shortcut key arrives here regardless of it.
            If Me.btn_Excluir.Enabled = False Then Exit Sub
            Me.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(Me.lbl_ID.Text) Then
                ' The confirmation defaults to No (second button), so pressing Enter does not
                ' delete.
                If MsgBox("Confirma Exclusão do Item : " & Me.ed_Item.Text & "?", _
                    MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                    My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                ' The row is deleted by its identity CD_ID, then the remaining items are
                ' renumbered so CD_ITEM stays a gapless sequence within the table.
                Call Deleta_Dados("TBL_MATERIAIS_TABELA_CONSUMO_ITENS", "(CD_ID = " & Me.lbl_ID.Text & ")")
                ' Example: deleting the row at grid index 2 sets Linha_Atual to 1, and the grid
                ' reload selects the row above it. At 0 or below, Carrega_Grid_Itens leaves the
                ' selection alone.
                Linha_Atual -= 1
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", _
                    MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                    My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Both branches end by reloading the grid and starting a blank record; Novo(2) skips
            ' the save prompt that Novo(0) would show.
            Call Carrega_Grid_Itens()
            Call Novo(2)
            If Me.txt_NrQuantidade.Enabled = True Then
                Me.txt_NrQuantidade.Focus()
            End If
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim SQL As String
            ' Guarded by the button state, which is how new, edit and read-only modes block the
            ' shortcut key.
            If Me.btn_Salvar.Enabled = False Then Exit Sub
            ' Sending Tab moves focus off the current box so its Validating handler runs
            ' Formata_Campos, and the DoEvents that follows lets that key be processed before the
            ' values are read.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            ' Quantity is the only field checked here; a blank value gets an error mark, which the
            ' next check picks up.
            If Trim(Me.txt_NrQuantidade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrQuantidade, "Código do Produto no Fornecedor.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' Any remaining error mark on the form stops the save before the database is touched,
            ' and focus moves to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            SQL = ""
            With TbTabela_Consumo_Itens
                ' When closed (after Novo), the recordset is opened on a CD_TABELA = 0 selection
                ' only to serve as the target of AddNew. When already open after Localizar, its
                ' current row is the located record and is updated in place.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_MATERIAIS_TABELA_CONSUMO_ITENS" _
                        & " WHERE (CD_TABELA = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = vbNullString
                End If
                ' A new row gets the creating user and the next item number within this header
                ' table from Busca_MaxItem, which is also shown in ed_Item.
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_TABELA_CONSUMO_ITENS", "CD_TABELA = " & frm_Materiais_Ficha_Tecnica_Tabela_Consumo.lbl_Cod.Text)
                End If
                .Fields("CD_TABELA").Value = Me.ed_Material.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' These conversions rely on Formata_Campos having replaced non-numeric text with
                ' zero.
                .Fields("NR_QUANTIDADE").Value = CDbl(Me.txt_NrQuantidade.Text)
                .Fields("NR_ALTURA").Value = CDbl(Me.txt_NrAltura.Text)
                .Fields("NR_LARGURA").Value = CDbl(Me.txt_NrLargura.Text)
                ' The update time comes from the server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new record takes its identity into lbl_ID. Both branches reload by item number so
            ' the screen shows the stored values and the buttons return to browse mode.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Me.lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_TABELA_CONSUMO_ITENS")
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            End If
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A failed write leaves the recordset in edit mode; the pending change is cancelled
            ' only when the recordset is open and on a row, since CancelUpdate needs a current
            ' record.
            If TbTabela_Consumo_Itens.State = 1 AndAlso Not TbTabela_Consumo_Itens.BOF AndAlso Not TbTabela_Consumo_Itens.EOF Then TbTabela_Consumo_Itens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado within the current header table. Zero
    ''' means nothing was requested.
    ''' </summary>
    Private Sub Localizar()
        Try
            Dim SQL As String

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            ' The screen is reset first; each field below is assigned only when its column holds a
            ' number, date or non-null value, so empty columns stay as reset.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            With TbTabela_Consumo_Itens
                If .State = 1 Then .Close()
                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_TABELA_CONSUMO_ITENS" _
                    & " WHERE (CD_TABELA = " & frm_Materiais_Ficha_Tecnica_Tabela_Consumo.lbl_Cod.Text & ")" _
                    & " AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The request is consumed here, so a later call without a new number exits at the
                ' zero check.
                Codigo_Pesquisado = 0 : SQL = vbNullString
                ' No matching row: the form goes to browse mode with reset fields, and the loading
                ' indicator is closed here because this path skips the steps below.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                If IsNumeric(.Fields("CD_ID").Value) Then Me.lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then Me.ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then Me.txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("NR_ALTURA").Value) Then Me.txt_NrAltura.Text = .Fields("NR_ALTURA").Value
                If IsNumeric(.Fields("NR_LARGURA").Value) Then Me.txt_NrLargura.Text = .Fields("NR_LARGURA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                Me.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' Order matters: header and grid come before Controla_Botoes(4), so the snapshot taken
            ' there includes the fully loaded screen.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            ' Comando 0 is the user's Novo, or the Load call; it is refused while Novo is
            ' disabled, and in edit mode it offers to save first.
            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then Exit Sub
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            ' Comando 0 and Comando 2 close the recordset so the next save reopens it on the table.
            ' Comando 0 is the user's Novo and may first offer to save.
            If (Comando = 0 Or Comando = 2) And TbTabela_Consumo_Itens.State = 1 Then TbTabela_Consumo_Itens.Close()
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the header code, table name and user from the parent form. The emission date is the
    ''' parent's registration date shown as dd/MM/yyyy, or the server date when that label holds no
    ''' date.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            Me.st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            Me.ed_Material.Text = frm_Materiais_Ficha_Tecnica_Tabela_Consumo.lbl_Cod.Text
            Me.lbl_Tabela.Text = frm_Materiais_Ficha_Tecnica_Tabela_Consumo.txt_Tabela.Text
            If IsDate(frm_Materiais_Ficha_Tecnica_Tabela_Consumo.lbl_DtCadastro.Text) Then
                Me.ed_DtEmissao.Text = Format(CDate(frm_Materiais_Ficha_Tecnica_Tabela_Consumo.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                Me.ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If
            Me.ed_Usuario.Text = frm_Materiais_Ficha_Tecnica_Tabela_Consumo.lbl_Usuario.Text
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Carrega_Grid_Itens()
        Try
            Dim Tbl_Pesquisa As New DataSet
            Dim Source_Dados As New BindingSource()
            Dim nOME_TABELA As String = "SEL_MATERIAIS_TABELA_CONSUMO_ITENS"
            ' CLng(Val()) turns the header text into a number so the query stays valid: "" gives 0
            ' and "12abc" gives 12.
            Dim Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_TABELA_CONSUMO_ITENS" _
                                & " WHERE (CD_TABELA = " & CLng(Val(Me.ed_Material.Text)) & ")" _
                                & " ORDER BY CD_ITEM"
            Me.st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            ' The view rows are loaded into a DataSet table named after the view, and the grid
            ' binds to that table through a BindingSource.
            Call Set_Data_Pesquisa(Sql, Tbl_Pesquisa, nOME_TABELA, 0)
            Source_Dados.DataSource = Tbl_Pesquisa
            Source_Dados.DataMember = Tbl_Pesquisa.Tables(nOME_TABELA).TableName
            Me.dgv_Detalhamento.DataSource = Source_Dados
            If Me.dgv_Detalhamento.RowCount = 0 Then
                Me.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Only a remembered row above 0 is reselected; row 0 keeps the grid's default
                ' selection, which is cleared first so only one row is highlighted.
                If Linha_Atual > 0 Then
                    Me.dgv_Detalhamento.Rows(0).Selected = False
                    Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)
            Sql = "" : nOME_TABELA = ""
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the table's items 1, 2, 3... in CD_ITEM order. Example: after deleting item 3 from
    ''' 1, 2, 3, 4, the rows become 1, 2, 3. Each new number is no larger than the old one, and
    ''' lower numbers are already done, so an update never hits a number still waiting to be
    ''' processed. The client cursor holds its own copy of the rows, so these updates do not disturb
    ''' the loop.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAuxiliar As ADODB.Recordset = New ADODB.Recordset
            Dim SQL As String
            With TbAuxiliar
                .ActiveConnection = ConexaoBd.cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL = "SELECT * FROM DBO.TBL_MATERIAIS_TABELA_CONSUMO_ITENS" _
                    & " WHERE (CD_TABELA = " & CLng(Val(Me.ed_Material.Text)) & ")" _
                    & " ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAuxiliar, SQL) : SQL = vbNullString
                If .RecordCount > 0 Then
                    Dim CoD_Item_Novo As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_TABELA_CONSUMO_ITENS" _
                                        & " SET CD_ITEM = " & CoD_Item_Novo _
                                        & " WHERE (CD_TABELA = " & CLng(Val(Me.ed_Material.Text)) & ")" _
                                        & " AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        CoD_Item_Novo += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbAuxiliar = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in Shown before the grid is first bound, so the named columns must already exist on the
    ''' grid; turning off AutoGenerateColumns keeps later bindings from adding the view's other
    ''' columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("NR_ALTURA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("NR_LARGURA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Any non-numeric value becomes 0, then all three boxes get thousands grouping and five
    ''' decimals: 1234.5 shows as 1,234.50000 under an en-US culture. Separators follow the current
    ''' culture. Every Validating handler calls this, so leaving any one box reformats all three.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()
            If Not IsNumeric(Me.txt_NrQuantidade.Text) Then Me.txt_NrQuantidade.Text = CStr(0)
            If Not IsNumeric(Me.txt_NrAltura.Text) Then Me.txt_NrAltura.Text = CStr(0)
            If Not IsNumeric(Me.txt_NrLargura.Text) Then Me.txt_NrLargura.Text = CStr(0)
            Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#####0.00000")
            Me.txt_NrAltura.Text = Format(CDbl(Me.txt_NrAltura.Text), "#,#####0.00000")
            Me.txt_NrLargura.Text = Format(CDbl(Me.txt_NrLargura.Text), "#,#####0.00000")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets before Libera_Form; each is closed only when open (State
    ''' 1), since closing a closed recordset raises an error.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTabela_Consumo_Itens.State = 1 Then TbTabela_Consumo_Itens.Close()
            TbTabela_Consumo_Itens = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each unshifted shortcut key runs one action; toolbar clicks send these same keys, so
    ''' keyboard and mouse share one path and every action checks its own button state.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then 'Novo
                e.Handled = False
                ' Focus moves to the quantity box before Novo, so the box being left runs its
                ' validation first.
                If Me.txt_NrQuantidade.Enabled = True Then
                    Me.txt_NrQuantidade.Focus()
                End If
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then 'Salvar
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then 'Imprimir
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then 'Alterar
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then 'Excluir
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then 'Cancelar
                e.Handled = False
                If Me.txt_NrQuantidade.Enabled = True Then
                    Me.txt_NrQuantidade.Focus()
                End If
                ' Focus moves before Cancelar, so the box being left runs its validation first.
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then 'Informações Tabela
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_TABELA_CONSUMO_ITENS", "SEL_MATERIAIS_TABELA_CONSUMO_ITENS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then 'Sair
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab handles every key press on the form, including those in the text boxes,
            ' before their own KeyPress handlers.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Itens_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When another screen opened this form, frm_Nome holds "CHAMOU_CADASTRO" and
            ' Codigo_Pesquisado holds the item to show.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' When opened from another screen with a code, Localizar loads the header, the
                    ' grid and the record after the grid columns are set up.
                    If Codigo_Pesquisado > 0 Then
                        Call Alinha_Header()
                        Call Localizar()
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                        Exit Sub
                    End If
            End Select
            ' Default path: header and grid around the blank record that Load created.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Itens_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Permissions are read first because Novo(0) ends in Controla_Botoes, which reads
            ' TbPermissoes; the recordset's connection is set before Novo runs so Gravar and
            ' Localizar can open it.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbTabela_Consumo_Itens
                .ActiveConnection = ConexaoBd.cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with the alter right are asked about unsaved data; Editar disabled means
            ' the form is in new or edit mode.
            If TbPermissoes!X_Alterar = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' A save that fails validation returns with Salvar still enabled, so
                            ' the form stays open. After a successful save, Localizar has switched
                            ' to browse mode and disabled Salvar.
                            Call Gravar(0)
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Choosing No during shutdown of the MDI parent disposes this form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Remaining error marks cancel the close; after No they were cleared, so that path
                ' closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its configured shortcut key, so the click is handled by
            ' the form's KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Sends the table-information key, which KeyDown maps to Informacao_Tabelas.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            dalroLor.Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            ' The row index is kept so the grid reload inside Localizar reselects the same row.
            Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, Me.txt_NrQuantidade, "Quantidade.")
    End Sub
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' NumerosD receives the typed character and the current text of the focused box (this one)
        ' and returns the character to keep.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, Me.txt_NrQuantidade)
    End Sub
    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        ' Leaving the box reformats all three numeric boxes at once.
        Call Formata_Campos()
    End Sub

    Private Sub txt_NrAltura_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrAltura.GotFocus
        Call ComFocus(Me, Me.txt_NrAltura, "Altura.")
    End Sub
    Private Sub txt_NrAltura_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrAltura.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrAltura_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrAltura.LostFocus
        Call SemFocus(Me, Me.txt_NrAltura)
    End Sub
    Private Sub txt_NrAltura_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrAltura.Validating
        Call Formata_Campos()
    End Sub

    Private Sub txt_NrLargura_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrLargura.GotFocus
        Call ComFocus(Me, Me.txt_NrLargura, "Largura.")
    End Sub
    Private Sub txt_NrLargura_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrLargura.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrLargura_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrLargura.LostFocus
        Call SemFocus(Me, Me.txt_NrLargura)
    End Sub
    Private Sub txt_NrLargura_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrLargura.Validating
        Call Formata_Campos()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a saved record has a change history; frm_Nome is set to this form's name before the
        ' log search opens.
        If IsNumeric(Me.lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
