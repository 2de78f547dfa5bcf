''' <summary>
''' Maintains the item rows of TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS that belong to the header
''' record shown in frm_Correcao_Apontamentos_Producao, whose lbl_Cod supplies CD_CORRECAO for every
''' query, insert and delete. The Shown handler loads permissions, branch decimal settings and the
''' system configuration, then puts the form into new-entry mode and lists the header's items in
''' dgv_Detalhamento. The toolbar buttons only send the configured shortcut keys, so every action is
''' dispatched from the form's KeyDown handler. Localizar reads one item into the controls and
''' leaves the shared recordset TbCorrecaoProducao_Insumos on it, and Gravar either appends to that
''' recordset or updates its current row. Controla_Botoes switches between new (1), edit (3) and
''' browse (4) states from the permission recordset, and deleting an item renumbers the rest so
''' CD_ITEM stays consecutive from 1.
''' </summary>
Public Class frm_Correcao_Apontamentos_Producao_Insumos

    ''' <summary>
    ''' Decimal places used by Formata_Campos for both quantity boxes. It starts at 0.
    ''' Carrega_Configuracoes_Filial sets it from the branch row, or to 2 when no branch row exists.
    ''' A branch row with a non-numeric value leaves it unchanged.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    ''' <summary>
    ''' Chooses the key filter for the two quantity boxes. True lets only Numeros through, and False
    ''' uses NumerosD. It is recomputed with Get_Unidade_Inteira whenever a product or substitute
    ''' product is picked or validated, so it follows whichever of the two was set last.
    ''' </summary>
    Dim X_Unidade_Inteira As Boolean

    ''' <summary>
    ''' When True, a material lookup that finds nothing is retried with the extra condition from
    ''' Get_Materiais_Codigo_Identificacao. It is loaded once in the Shown handler from the system
    ''' configuration row.
    ''' </summary>
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario in the Shown handler.
    ''' Controla_Botoes and FormClosing read X_INCLUIR, X_ALTERAR and X_EXCLUIR from its current
    ''' record, so it must be open before either of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the item last opened by double-click. Excluir decrements it after a
    ''' delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots taken by Carrega_Vetor_Dados_Tela. A one-element array means there is no
    ''' snapshot yet. Controla_Botoes(1) resets both arrays to that state, and browse mode writes a
    ''' change log only when the previous snapshot has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Shared recordset for the item table. Localizar leaves it open on the item being shown,
    ''' Gravar adds a row to it or updates that current row, and Novo(2) and FormClosed close it.
    ''' Its connection and client-side cursor are set in the Shown handler before any of these open
    ''' it.
    ''' </summary>
    Dim TbCorrecaoProducao_Insumos As New ADODB.Recordset

#Region "Controle de Menu"
    ''' <summary>
    ''' Opens the permission row for this form's name and the current user. When insert, delete and
    ''' alter are all False, it appends a read-only suffix to the caption. The Shown handler fills
    ''' TbPermissoes through Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & "(DS_NOMEFORM = '" & Me.Name & "') AND " & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty
            If (TbPermissoes.Fields.Item("X_INCLUIR").Value = False) And (TbPermissoes.Fields.Item("X_EXCLUIR").Value = False) And (TbPermissoes.Fields.Item("X_ALTERAR").Value = False) Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Reads the settings row for Codigo_Filial and Codigo_Empresa, and only
    ''' NR_CASAS_DECIMAIS_QUANTIDADES is used from it. It has to run before any Formata_Campos call
    ''' that should use the branch's precision, which is why the Shown handler calls it before
    ''' Novo(0).
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()
            Dim TbFiliais As New ADODB.Recordset
            Dim SQL As String = ""
            With TbFiliais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            SQL = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFiliais, SQL)
            SQL = String.Empty
            ' When the branch is found, its value is taken only if it is numeric; otherwise the
            ' previous count stays. With no branch row the count falls back to two decimals.
            If TbFiliais.RecordCount > 0 Then
                If IsNumeric(TbFiliais.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                    Numero_Casas_Decimais_Quantidade = TbFiliais.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                End If
            Else
                Numero_Casas_Decimais_Quantidade = 2
            End If
            TbFiliais.Close()
            TbFiliais = Nothing
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar icons are taken by fixed index from frm_Principal.img_Menus, so reordering that
    ''' image list changes the icons on these buttons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the toolbar and field state for a mode: 1 is a new entry, 3 is editing the shown item
    ''' and 4 is browsing after a load or save. Any other value only refreshes the status text. When
    ''' the user has none of the three permissions, the fields are locked and New, Save, Edit and
    ''' Delete are disabled, whatever mode is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            If (TbPermissoes.Fields.Item("X_INCLUIR").Value = False) And (TbPermissoes.Fields.Item("X_EXCLUIR").Value = False) And (TbPermissoes.Fields.Item("X_ALTERAR").Value = False) Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New entry: fields open only with insert permission. Both snapshots are
                    ' reset, Formata_Campos gives the quantities their zero defaults, and
                    ' ed_Entrada is refilled from the parent form.
                    Case 1
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit: without alter permission nothing changes, so the form stays in browse
                    ' mode. Delete is offered only when delete permission is also present.
                    Case 3
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Browse: fields are locked, and New and Edit follow the insert and alter
                    ' permissions. Save, Delete and Cancel are always off in this mode.
                    Case 4
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' A fresh snapshot of the screen is passed with the previous one and
                        ' lbl_ID to Grava_Vetor_Dados_Tela. This happens only when the previous
                        ' snapshot holds real data. The first snapshot after a mode-1 reset is
                        ' just stored, because the previous array still has one element.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The edit shortcut does nothing unless the Edit button is enabled.
    ''' Verifica_Dias_Alterar_Dados can also refuse, based on the creation date shown in
    ''' lbl_DtCadastro.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Produto.Enabled = True Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric lbl_ID means the shown item is already saved, so cancelling reloads it from the
    ''' database through Localizar using ed_Item. An unsaved entry is cleared and put back into
    ''' new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the shown item, or abandons an unsaved one, then reloads the grid and starts a fresh
    ''' entry. It is guarded by the Delete button's state, so the shortcut and btn_Excluir_Item
    ''' follow the same permission.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter alone does not
                ' delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia(False)
                ' The row is identified by header code and item number, not by CD_ID.
                ' Atualiza_Item then closes the gap left in the numbering.
                Deleta_Dados("TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS", "(CD_CORRECAO = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                Linha_Atual -= 1
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Novo(2) closes the shared recordset, so the next save opens a fresh one instead of
            ' working on the deleted row.
            Carrega_Grid_Itens()
            Novo(2)
            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the entry on screen. It leaves the current field, validates, normalises the quantity
    ''' text, inserts or updates through TbCorrecaoProducao_Insumos, then reloads. The Comando
    ''' argument is not read in this method.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Sending TAB moves focus off the current field, and the DoEvents below lets that
            ' keystroke be processed. This makes the field's Validating handler run before the
            ' checks, so a product code just typed is looked up first.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            frm_Principal.ErrorProvider.Clear()

            If IsNumeric(txt_Produto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Both quantities above zero is rejected, while either one may be zero. For example, 0
            ' and 5 passes, but 3 and 5 puts an error icon on both boxes. The box text is
            ' converted to a number for the comparison.
            If (txt_NrQuantidade_Positiva.Text > 0) And (txt_NrQuantidade_Negativa.Text > 0) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Negativa, "Informe apenas um: Quantidade Negativa ou Positiva.", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Positiva, "Informe apenas um: Quantidade Negativa ou Positiva.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon still on the form blocks the save, including icons set earlier by the
            ' Validating handlers.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            Dim SQL As String
            With TbCorrecaoProducao_Insumos
                ' When closed, the recordset is opened filtered on CD_CORRECAO = 0, only to have
                ' an updatable set to call AddNew on. When it is still open from Localizar, it is
                ' positioned on the shown item, and the update path relies on that.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    SQL = "SELECT * FROM DBO.TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS WHERE (CD_CORRECAO = 0)"
                    .Open(Source:=SQL, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
                    SQL = String.Empty
                End If
                ' No numeric lbl_ID means a new item. The creator and creation date are written
                ' only here. ed_Item receives what Busca_MaxItem returns for CD_ITEM under the
                ' parent header's code.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS", "CD_CORRECAO = " & frm_Correcao_Apontamentos_Producao.lbl_Cod.Text)
                    .Fields.Item("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If
                ' These fields are written for both new and edited rows, so the updater,
                ' DT_ATUALIZACAO and both quantities are refreshed on every save.
                .Fields.Item("CD_CORRECAO").Value = ed_Entrada.Text
                .Fields.Item("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' Product and substitute are stored only as numeric codes; anything else becomes
                ' NULL.
                If IsNumeric(txt_Produto.Text) = True Then
                    .Fields.Item("CD_MATERIAL").Value = txt_Produto.Text
                Else
                    .Fields.Item("CD_MATERIAL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Produto_Substituto.Text) = True Then
                    .Fields.Item("CD_MATERIAL_SUBSTITUTO").Value = txt_Produto_Substituto.Text
                Else
                    .Fields.Item("CD_MATERIAL_SUBSTITUTO").Value = DBNull.Value
                End If

                ' CDbl does not meet non-numeric text here, because Formata_Campos above replaced
                ' any such quantity with 0.
                .Fields.Item("NR_QUANTIDADE_CORRECAO_POSITIVA").Value = CDbl(txt_NrQuantidade_Positiva.Text)
                .Fields.Item("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value = CDbl(txt_NrQuantidade_Negativa.Text)
                .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' For a new row, CD_ID is read back from the recordset after Update so that lbl_ID
            ' becomes numeric. Both branches then reload the saved item by ed_Item, which returns
            ' the form to browse mode and triggers the snapshot comparison.
            If IsNumeric(Me.lbl_ID.Text) = False Then
                Me.lbl_ID.Text = Me.TbCorrecaoProducao_Insumos.Fields.Item("CD_ID").Value
                Codigo_Pesquisado = Me.ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = Me.ed_Item.Text
                Localizar()
            End If
            Carrega_Grid_Itens()
            ' When the X_Novo_Registro_Item setting is on, the New shortcut is sent so the user
            ' goes straight on to the next item.
            If Variaveis.X_Novo_Registro_Item = True Then SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' On failure, a pending AddNew or edit is cancelled. This is done only when the
            ' recordset is open and on a row, because CancelUpdate needs a current record.
            If TbCorrecaoProducao_Insumos.State = 1 AndAlso Not TbCorrecaoProducao_Insumos.BOF AndAlso Not TbCorrecaoProducao_Insumos.EOF Then TbCorrecaoProducao_Insumos.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads into the controls the item of the parent header whose CD_ITEM is in the shared
    ''' Codigo_Pesquisado. It leaves TbCorrecaoProducao_Insumos open on that row for Gravar. A zero
    ''' code does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast runs first, so any field below that is null or non-numeric in the row
            ' keeps whatever value Type_Cast leaves in its control.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            Dim SQL As String = ""
            With TbCorrecaoProducao_Insumos
                ' The recordset is closed and reopened on every search, so its current row is
                ' always the requested item.
                If .State = 1 Then .Close()
                SQL = "SELECT * FROM DBO.SEL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS " &
                        "WHERE (CD_CORRECAO = " & frm_Correcao_Apontamentos_Producao.lbl_Cod.Text &
                        ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Cleared right after use, so a later call does not reload the same item.
                Codigo_Pesquisado = Nothing
                SQL = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields.Item("CD_ID").Value) = True Then lbl_ID.Text = .Fields.Item("CD_ID").Value

                    If IsNumeric(.Fields.Item("CD_ITEM").Value) = True Then ed_Item.Text = .Fields.Item("CD_ITEM").Value

                    If IsNumeric(.Fields.Item("CD_MATERIAL").Value) = True Then txt_Produto.Text = .Fields.Item("CD_MATERIAL").Value

                    If IsNumeric(.Fields.Item("CD_MATERIAL_SUBSTITUTO").Value) = True Then txt_Produto_Substituto.Text = .Fields.Item("CD_MATERIAL_SUBSTITUTO").Value
                    If IsNumeric(.Fields.Item("NR_QUANTIDADE_CORRECAO_POSITIVA").Value) = True Then txt_NrQuantidade_Positiva.Text = .Fields.Item("NR_QUANTIDADE_CORRECAO_POSITIVA").Value
                    If IsNumeric(.Fields.Item("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value) = True Then txt_NrQuantidade_Negativa.Text = .Fields.Item("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value
                    If IsDate(.Fields.Item("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields.Item("DT_CADASTRO").Value
                    If IsDate(.Fields.Item("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields.Item("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()
                    ' Login and description labels come from the view's extra columns and are set
                    ' only when the view returns a value.
                    If IsDBNull(.Fields.Item("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields.Item("DS_LOGIN").Value
                    If IsDBNull(.Fields.Item("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields.Item("DS_LOGINAT").Value
                    If IsDBNull(.Fields.Item("DS_MATERIAL").Value) = False Then lbl_Produto.Text = .Fields.Item("DS_MATERIAL").Value
                    If IsDBNull(.Fields.Item("DS_MATERIAL_SUBSTITUTO").Value) = False Then lbl_Produto_Substituto.Text = .Fields.Item("DS_MATERIAL_SUBSTITUTO").Value
                Else
                    ' Not found: switch to browse mode, end the loading indicator here and leave
                    ' without reloading the grid. On success, Carrega_Grid_Itens ends the
                    ' indicator instead.
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If
            End With
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new entry. Comando 0 comes from the New shortcut or the Shown handler and honours
    ''' the New button state. In new or edit mode, where Edit is disabled, the user may save first.
    ''' Comando 2, used after a delete, closes the shared recordset. Every call clears the controls
    ''' and switches to mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If

            If (Comando = 2) Then
                If TbCorrecaoProducao_Insumos.State = 1 Then TbCorrecaoProducao_Insumos.Close()
            End If

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Rotinas Sistema"
    ''' <summary>
    ''' The item form always works under the header shown in frm_Correcao_Apontamentos_Producao.
    ''' ed_Entrada copies its lbl_Cod and supplies CD_CORRECAO to Gravar, Excluir,
    ''' Carrega_Grid_Itens and Atualiza_Item.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            ed_Entrada.Text = frm_Correcao_Apontamentos_Producao.lbl_Cod.Text
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces non-numeric quantity text with 0 and formats both boxes with the branch's decimal
    ''' count. Under a culture with comma grouping and dot decimals, 1234.5 becomes 1,234.500 with 3
    ''' decimals, and 2.6 becomes 3 with 0 decimals.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(txt_NrQuantidade_Positiva.Text) = False Then txt_NrQuantidade_Positiva.Text = 0
            If IsNumeric(txt_NrQuantidade_Negativa.Text) = False Then txt_NrQuantidade_Negativa.Text = 0
            ' A count outside 0 to 7 matches no case, so the text stays as typed apart from the
            ' zero default.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#0")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#0")
                Case 1
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#0.0")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,##0.00")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,###0.000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,####0.0000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#####0.00000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,######0.000000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#######0.0000000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#######0.0000000")
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dgv_Detalhamento with every item of the header in CD_ITEM order and highlights the row
    ''' of the item in ed_Item. It also ends the loading indicator started by Localizar, Gravar or
    ''' Excluir.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim TbItens As New DataSet
            Dim BsItens As New BindingSource
            Dim SQL_Itens As String = "SELECT * FROM DBO.SEL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS " &
                    "WHERE (CD_CORRECAO = " & Val(ed_Entrada.Text) & ")" &
                    " ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(SQL_Itens, TbItens, "SEL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS", 0)
            BsItens.DataSource = TbItens
            BsItens.DataMember = TbItens.Tables("SEL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS").TableName
            dgv_Detalhamento.DataSource = BsItens
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If dgv_Detalhamento.RowCount > 0 Then
                    dgv_Detalhamento.ClearSelection()
                    ' Rows are zero-based, while items are numbered from 1 without gaps
                    ' (Atualiza_Item keeps them so), hence item minus 1. For example, with 3 rows,
                    ' ed_Item 2 selects row 1, and ed_Item 5 is past the end, so the last row,
                    ' index 2, is selected.
                    If IsNumeric(ed_Item.Text) = True Then
                        If ed_Item.Text > dgv_Detalhamento.RowCount Then
                            dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                        Else
                            dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                        End If
                    End If
                End If
            End If
            Loading_Fim(False)
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the header's remaining items 1, 2, 3 and so on, in their current CD_ITEM order,
    ''' with one UPDATE per row matched by its old number. The client-side recordset keeps the old
    ''' numbers while the table changes. For example, after deleting item 2 of items 1 to 4, rows 1,
    ''' 3, 4 become 1, 2, 3. In ascending order the new number never exceeds the old one and higher
    ''' numbers are still untouched, so no UPDATE reuses a number another row still holds.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            st_Status.Text = "Aguarde... Pesquisando Itens Produzido"
            System.Windows.Forms.Application.DoEvents()

            Dim TbCod_AP_Prod As New ADODB.Recordset
            Dim SQL As String = ""
            With TbCod_AP_Prod
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            SQL = "SELECT * FROM DBO.TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS " &
                    "WHERE (CD_CORRECAO = " & Val(ed_Entrada.Text) &
                    ") ORDER BY CD_ITEM"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCod_AP_Prod, SQL)
            SQL = String.Empty
            If TbCod_AP_Prod.RecordCount > 0 Then
                Dim Codigo_Item As Integer = 1
                TbCod_AP_Prod.MoveFirst()
                Do While TbCod_AP_Prod.EOF = False
                    st_Status.Text = "Aguarde... Atualizando Código do Item Produzido"
                    System.Windows.Forms.Application.DoEvents()
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS SET CD_ITEM = " & Codigo_Item & " WHERE (CD_CORRECAO = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & TbCod_AP_Prod.Fields.Item("CD_ITEM").Value & ")")
                    Codigo_Item += 1
                    TbCod_AP_Prod.MoveNext()
                Loop
            End If
            TbCod_AP_Prod.Close()
            TbCod_AP_Prod = Nothing
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Header alignment is set by column position 0 to 4 of the designed grid. AutoGenerateColumns
    ''' False keeps the designed columns when Carrega_Grid_Itens binds the data set.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns.Item(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns.Item(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "FrmEventHandler"
    ''' <summary>
    ''' Runs only for users with alter permission. A disabled Edit button means new or edit mode, so
    ''' the user chooses Cancel to stay open, Yes to save or No to discard. Afterwards, closing is
    ''' still refused while any error icon remains, for example when the save just attempted failed
    ''' validation.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_Insumos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, choosing No disposes this form right
                            ' away.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and drops both recordsets this form owns before calling Libera_Form.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_Insumos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbCorrecaoProducao_Insumos.State = ADODB.ObjectStateEnum.adStateOpen Then TbCorrecaoProducao_Insumos.Close()
            TbCorrecaoProducao_Insumos = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: the toolbar buttons send these same keys with SendKeys, so mouse and
    ''' keyboard go through one path with the same guards. Each shortcut counts only without Shift.
    ''' The print key is accepted here but runs nothing.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_Insumos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Novo(0)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS", "SEL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Correcao_Apontamentos_Producao_Insumos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Start-up order matters. Permissions must be loaded before Novo(0) reaches Controla_Botoes,
    ''' branch decimals before Formata_Campos, and the recordset connection before Localizar or
    ''' Gravar open it. The form then lists the header's items and, if Codigo_Pesquisado holds a
    ''' code, opens that item.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_Insumos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Filial()
            Cria_TxtFoco(Me)
            With TbCorrecaoProducao_Insumos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim tbConf = New DataSet
            tbConf = Get_Configuracoes_Padrao_Sistema()
            If tbConf.Tables.Count > 0 Then
                If tbConf.Tables(0).Rows.Count > 0 Then
                    ' The configuration column is read as text and converted to Boolean on
                    ' assignment.
                    X_Pesquisa_Cod_Identificacao_Vinculado = tbConf.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            Novo(0)
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()

            WindowState = FormWindowState.Maximized
            ' Both branches call Localizar, which itself ignores a zero code.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
                Exit Sub
            End If
            Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Produto Substituto"
    ''' <summary>
    ''' frm_Nome carries a suffix here, unlike btn_Produto, which sets the plain form name before
    ''' opening the same search. The unit flag is recomputed from the substitute code after the
    ''' search returns.
    ''' </summary>
    Private Sub btn_Produto_Substituto_Click(sender As Object, e As EventArgs) Handles btn_Produto_Substituto.Click
        Try
            frm_Nome = Me.Name & "_Substituto"
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto_Substituto.Text)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Substituto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto_Substituto.GotFocus
        ComFocus(Me, txt_Produto_Substituto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_Substituto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto_Substituto.LostFocus
        SemFocus(Me, txt_Produto_Substituto, 1)
    End Sub

    Private Sub txt_Produto_Substituto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto_Substituto.KeyPress
        ' Only the character Numeros returns for the pressed key reaches the box.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the typed code and replaces it with the material's own code. Empty input clears any
    ''' error icon and is accepted, and Gravar then stores NULL for the substitute. Text equal to
    ''' txt_DescCampo skips the lookup.
    ''' </summary>
    Private Sub txt_Produto_Substituto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto_Substituto.Validating
        Try
            If txt_Produto_Substituto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Substituto, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If txt_Produto_Substituto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Produto_Substituto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                System.Windows.Forms.Application.DoEvents()
                Dim TbMateriais As New ADODB.Recordset
                Dim SQL As String
                With TbMateriais
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The code may match the material number, its bar code or its identification code.
                ' The branch condition accepts materials with no branch list, or a semicolon list
                ' that contains Codigo_Filial as a whole entry. With branch 3, the lists 3, 1;3,
                ' 3;5 and 1;3;5 match, but 13;5 does not.
                SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS " &
                    "WHERE (CD_MATERIAL = " & txt_Produto_Substituto.Text &
                    " OR CD_CODBARRA = '" & txt_Produto_Substituto.Text &
                    "' OR CD_IDENTIFICACAO = '" & txt_Produto_Substituto.Text &
                    "') AND (CD_FILIAL_MATERIAL IS NULL" &
                    " OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                    "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial &
                    "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, SQL)
                SQL = String.Empty
                ' Second attempt, made only when the system setting is on and the first query
                ' found nothing. It runs the same query, widened by the fragment
                ' Get_Materiais_Codigo_Identificacao returns for the code.
                If X_Pesquisa_Cod_Identificacao_Vinculado = True And TbMateriais.RecordCount = 0 Then
                    If TbMateriais.State = 1 Then TbMateriais.Close()
                    SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS " &
                    "WHERE (CD_MATERIAL = " & txt_Produto_Substituto.Text &
                    " OR CD_CODBARRA = '" & txt_Produto_Substituto.Text &
                    "' OR CD_IDENTIFICACAO = '" & txt_Produto_Substituto.Text & "'" &
                    Get_Materiais_Codigo_Identificacao(txt_Produto_Substituto.Text, False, False) &
                    ") AND (CD_FILIAL_MATERIAL IS NULL" &
                    " OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                    "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial &
                    "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, SQL)
                    SQL = String.Empty
                End If
                ' No match flags the box, and e.Cancel keeps focus on it. On a match the first row
                ' is used: the description label is filled, and a bar code or identification code
                ' typed in is replaced by the material number.
                If TbMateriais.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Substituto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Produto_Substituto.Text = TbMateriais.Fields.Item("DS_MATERIAL").Value
                    txt_Produto_Substituto.Text = TbMateriais.Fields.Item("CD_MATERIAL").Value
                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto_Substituto.Text)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Substituto, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbMateriais.Close()
                TbMateriais = Nothing
            Else
                lbl_Produto_Substituto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Substituto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "ToolStrip Menus Click"
    ''' <summary>
    ''' Each toolbar button only sends its configured shortcut, so the action runs through the
    ''' form's KeyDown handler with the same checks as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_NrQuantidade"
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Positiva.GotFocus
        ComFocus(Me, txt_NrQuantidade_Positiva, "Informe a Quantidade Positiva.", 0)
    End Sub

    ''' <summary>
    ''' F5 in the positive quantity box opens the lot stock query, with frm_Chamou set to this
    ''' form's name first.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade_Positiva.KeyDown
        If e.KeyCode = Keys.F5 Then
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' For integer units only Numeros is applied. Otherwise NumerosD also receives the active
    ''' control's current text.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Positiva.KeyPress
        If X_Unidade_Inteira = False Then
            e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Positiva.LostFocus
        SemFocus(Me, txt_NrQuantidade_Positiva, 1)
    End Sub

    ''' <summary>
    ''' Reformats on leaving the box. A value above zero clears this box's error icon, such as the
    ''' one Gravar sets when both quantities were filled. The negative box's handler only reformats.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Positiva.Validating
        Try
            If txt_NrQuantidade_Positiva.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
            If txt_NrQuantidade_Positiva.Text > 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Positiva, "", ErrorIconAlignment.MiddleLeft)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "txt_NrQuantidade Produção Negativa"

    Private Sub txt_NrQuantidade_Negativa_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Negativa.GotFocus
        ComFocus(Me, txt_NrQuantidade_Negativa, "Informe a Quantidade Negativa.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Negativa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Negativa.KeyPress
        If X_Unidade_Inteira = False Then
            e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_Negativa_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Negativa.LostFocus
        SemFocus(Me, txt_NrQuantidade_Negativa, 1)
    End Sub

    Private Sub txt_NrQuantidade_Negativa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Negativa.Validating
        Try
            If txt_NrQuantidade_Negativa.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "TxtProdutoAcabado"
    ''' <summary>
    ''' Opens the material search for the main product, then recomputes the unit flag from whatever
    ''' code txt_Produto holds afterwards.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup as the substitute box. Empty input clears the icon and is accepted here, but
    ''' Gravar still rejects a save without a numeric product code. A found material replaces the
    ''' typed code with CD_MATERIAL and sets the unit flag.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Produto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                System.Windows.Forms.Application.DoEvents()
                Dim TbMateriais As New ADODB.Recordset
                Dim SQL As String
                With TbMateriais
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS " &
                    "WHERE (CD_MATERIAL = " & txt_Produto.Text &
                    " OR CD_CODBARRA = '" & txt_Produto.Text &
                    "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text &
                    "') AND (CD_FILIAL_MATERIAL IS NULL" &
                    " OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                    "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial &
                    "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, SQL)
                SQL = String.Empty
                ' When the first query finds nothing and the configuration setting is on, the
                ' query is repeated, widened by the Get_Materiais_Codigo_Identificacao fragment.
                If X_Pesquisa_Cod_Identificacao_Vinculado = True And TbMateriais.RecordCount = 0 Then
                    If TbMateriais.State = 1 Then TbMateriais.Close()
                    SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS " &
                    "WHERE (CD_MATERIAL = " & txt_Produto.Text &
                    " OR CD_CODBARRA = '" & txt_Produto.Text &
                    "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" &
                    Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) &
                    ") AND (CD_FILIAL_MATERIAL IS NULL" &
                    " OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                    "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial &
                    "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, SQL)
                    SQL = String.Empty
                End If
                If TbMateriais.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Produto.Text = TbMateriais.Fields.Item("DS_MATERIAL").Value
                    txt_Produto.Text = TbMateriais.Fields.Item("CD_MATERIAL").Value
                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbMateriais.Close()
                TbMateriais = Nothing
            Else
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Grid dgv_Detalhamento"
    ''' <summary>
    ''' Opens the double-clicked item: its CD_ITEM goes to Codigo_Pesquisado, which Localizar reads
    ''' and then clears.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Excluir checks the Delete button state, so this button does nothing in modes where Delete is
    ''' disabled.
    ''' </summary>
    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Excluir()
    End Sub
#End Region

#Region "Log Alterações"
    ''' <summary>
    ''' The change history opens only when the header has at least one item row in the table.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(ed_Entrada.Text) = True Then
            If Busca_Count("TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS", "CD_CORRECAO = " & ed_Entrada.Text) > 0 Then
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Ctrl combinations are ignored. Enter in this box asks to save the item, and the search key
    ''' opens the material search only when the box already holds a number.
    ''' </summary>
    Private Sub txt_Produto_Substituto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto_Substituto.KeyDown
        Try
            If e.Modifiers = System.Windows.Forms.Keys.Control Then Exit Sub
            If e.KeyCode = Keys.Return Then
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                If IsNumeric(txt_Produto_Substituto.Text) = False Then Exit Sub
                frm_Nome = Me.Name & "_Substituto"
                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key behaves like clicking the product search button.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
