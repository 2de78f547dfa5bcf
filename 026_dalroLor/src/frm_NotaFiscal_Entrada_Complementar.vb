' Maintains the complementary-value items of an incoming nota fiscal whose header is open in
' frm_NotaFiscal_Entrada, reading and writing TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES and
' showing them through the SEL_ view. Load reads the user's permissions and binds the recordsets
' to cnBanco. Novo then clears the screen through Controla_Botoes(1), which copies the parent
' header into ed_Entrada, and Shown fills the totals and the grid. A grid double-click puts the
' item number in the global Codigo_Pesquisado, and Localizar consumes it, fills the fields and
' returns to mode 4, which snapshots the screen for change logging. Toolbar buttons only send the
' matching shortcut key, so every action runs through the form's KeyDown handler.
Imports ADODB
Public Class frm_NotaFiscal_Entrada_Complementar
    ' Declaração dos Recordset de Uso Geral
    Dim TbNFEntradaParcelas As New ADODB.Recordset,
        TbNFEntrada_Total As New ADODB.Recordset,
        TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Linha_Atual is the grid row index taken on double-click and reselected after each grid
    ''' reload. The two Vetor_Dados arrays start with one element, and Controla_Botoes treats that
    ''' length as "no baseline yet".
    ''' </summary>
    Dim Linha_Atual As Integer,
        Vl_Parcela_Localizada As String,
        Vetor_Dados_Atual(0) As String,
        Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens TbPermissoes on the permission view filtered by this form's name and the logged user,
    ''' and appends " - SOMENTE LEITURA" to the title when the include, delete and alter flags are
    ''' all False. The Load handler fills TbPermissoes through Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            '
            ' Declaração de Variáveis Deste Bloco
            Dim Ds_Sql As String = ""
            '
            With TbPermissoes
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                '
                Ds_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" &
                        " WHERE (DS_NOMEFORM = '" & Me.Name & "')" &
                        " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                ' The flags read next come from the current record of that result. With no row,
                ' reading Fields raises, and the Catch hands the message to Trata_Erros.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ds_Sql)
                Ds_Sql = String.Empty
                '
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                    TbPermissoes.Fields("X_EXCLUIR").Value = False And
                    TbPermissoes.Fields("X_ALTERAR").Value = False Then Me.Text = Me.Text & " - SOMENTE LEITURA"
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Every toolbar image is taken by fixed position from frm_Principal.img_Menus, so these
    ''' indices must follow that list's order. Nav_Bar uses the same list for its own icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            With Me
                .Nav_Bar.ImageList = frm_Principal.img_Menus
                .btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
                .btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
                .btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
                .btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
                .btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
                .btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
                .btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
                .btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
                .btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
                .btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for mode 1 (clear), 3 (edit) or 4 (default/browse). Users
    ''' without any of the include, delete or alter flags are locked out first and the method
    ''' returns early. For them, mode 4 never takes snapshots or writes change history.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            '
            ' Bloqueia os Botões da Barra de Navegação
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then Call Habilita_Campo(2, Me) : btn_Novo.Enabled = False : btn_Salvar.Enabled = False : btn_Editar.Enabled = False : btn_Excluir.Enabled = False : st_Status.Text = "Pronto." : Exit Sub
            '
            Select Case Comando
                ' With X_INCLUIR the fields are unlocked and Excluir is enabled. On a screen with
                ' no entry code, Excluir then only asks "Cancelar Cadastro?" and resets the form.
                Case 1 ' Limpar Tela
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then Call Habilita_Campo(1, Me) : btn_Salvar.Enabled = True : btn_Excluir.Enabled = True Else Call Habilita_Campo(2, Me) : btn_Salvar.Enabled = False : btn_Excluir.Enabled = False
                    ' Dropping both snapshots to one element means the first mode-4 pass after a
                    ' clear only stores a baseline, instead of logging the previous item's values
                    ' as changes to the next one.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    '
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    ' An empty item number marks the screen as a new item. Gravar then uses
                    ' AddNew, Cancelar clears instead of reloading, and Excluir refuses to delete.
                    ed_NrItem.Text = ""
                    '
                    Call Formata_Campos()
                    ' The header is recopied on every clear so ed_Entrada holds the parent's code,
                    ' which filters every query in this form.
                    Call Carrega_Dados_Cabecalho()
                    frm_Principal.ErrorProvider.Clear()
                Case 4 ' Padrão
                    ' Mode 4 disables Salvar and enables Editar for users with X_ALTERAR.
                    ' Elsewhere a disabled btn_Editar is read as "screen is being edited", for the
                    ' save prompts in Novo, Relatorio and FormClosing.
                    Call Habilita_Campo(2, Me)
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                    btn_Salvar.Enabled = False
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
                    '
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next mode-4 pass.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
                ' Without X_ALTERAR nothing changes, so the buttons keep their mode-4 state.
                Case 3 ' Alterar
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = True
                    End If
            End Select
            '
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints every item of the entry, not only the one on screen, because the report formula
    ''' filters on CD_ENTRADA. The record is saved or offered for saving first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(Me.ed_Entrada.Text) = False Then
                ' The entry code is checked again after the save attempt. If it is still not
                ' numeric, no report is opened because the formula would have no value.
                Call Gravar(0) : If IsNumeric(Me.ed_Entrada.Text) = False Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' The save prompt appears only while the screen is editable (btn_Editar disabled)
                ' and the user may alter.
                If Me.btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            '
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES.CD_ENTRADA} = " & Me.ed_Entrada.Text
            Call Centra_Relatorio("rel_NotaFiscal_Entrada_Complementares.lay", "DADOS DA NOTA FISCAL - VALORES COMPLEMENTARES.", "Relatório de Nota Fiscal - Complementares Complementares", Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The parent's status text is compared with 2 and 99, and both values get the
            ' "FINALIZADA" message. The same test blocks Novo, and in Shown it opens item 1 for
            ' reading.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & frm_NotaFiscal_Entrada.txt_Documento.Text & " FINALIZADA." & vbCr &
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' btn_Editar is enabled only in mode 4 for users with X_ALTERAR, so this guard also
            ' covers the shortcut key.
            If Me.btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If Me.txt_VlBase_Complementar.Enabled = True Then Me.txt_VlBase_Complementar.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A loaded item (numeric ed_NrItem) is reloaded from the database, which discards the unsaved
    ''' edits. A new, unsaved item is cleared back to mode 1 instead.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.ed_NrItem.Text) Then
                Codigo_Pesquisado = Me.ed_NrItem.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded item, or abandons a new one. Either way the grid, the parcel values and
    ''' the totals are rebuilt, and the screen ends in a fresh new-item state.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then Exit Sub
            ' ed_NrItem is only numeric after Localizar or Gravar, so an item must be opened by
            ' double-clicking the grid first.
            If IsNumeric(Me.ed_NrItem.Text) = False Then MsgBox("Nenhuma Parcela Selecionada. Selecione uma Parcela com 2 cliques na Tabela!", MsgBoxStyle.Critical, My.Application.Info.Title) : Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            '
            If IsNumeric(Me.ed_Entrada.Text) Then
                If MsgBox("Confirma Exclusão Parcela Nr. : " & Me.ed_NrItem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                           My.Application.Info.Title) = vbNo Then Exit Sub
                '
                Call Loading_Inicia(False)
                '
                Call Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES", "(CD_ENTRADA = " & Me.ed_Entrada.Text & ")" &
                                                                            " AND (CD_ITEM = " & Me.ed_NrItem.Text & ")")
                '
                Me.Linha_Atual -= 1
                ' Renumbering closes the gap left by the deleted item, so CD_ITEM stays 1..n.
                ' Without it, Busca_MaxItem and the report would see holes in the sequence.
                Call Atualiza_Numero_Parcelas()
            Else
                ' Without an entry code nothing is deleted; a "Yes" just lets the reload and reset
                ' below run.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            Call Carrega_Grid_Parcelas()
            '
            Call Atualiza_Valor_Parcelas(Me, Me.ed_Entrada.Text, "0", frm_NotaFiscal_Entrada.ed_VlTotalNF.Text, "0", Me.dgv_Detalhamento, Me.st_Status, True, frm_NotaFiscal_Entrada.txt_FrPagto.Text)

            Call Carrega_Totais_Parcelas()
            ' Novo(2) closes TbNFEntradaParcelas, which still points at the deleted row, so the
            ' next Gravar opens a fresh cursor.
            Call Novo(2)
            '
            If Me.txt_VlBase_Complementar.Enabled = True Then Me.txt_VlBase_Complementar.Focus()
            '
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the screen into TbNFEntradaParcelas, inserting when no item number is present and
    ''' otherwise updating the row Localizar left open. It then reloads the item and the totals.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            ' Salvar is enabled only in modes 1 and 3, so this guard stops shortcut saves while
            ' browsing.
            If Me.btn_Salvar.Enabled = False Then Exit Sub
            ' The queued TAB is processed by the DoEvents below. This moves focus off the current
            ' field so its Validating handler runs, and any error it sets is caught by the
            ' ErrorProvider check.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Operation code is mandatory at save time even though its Validating handler accepts
            ' a blank field. The flag set here makes the check below stop the save.
            If IsNumeric(Me.txt_Operacao.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao, "Código da Operação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '
            ' Procura campos que estejam com errorprovider
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me) : Exit Sub
            '
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            With TbNFEntradaParcelas
                Dim Ds_Sql As String
                '
                If .State = 0 Then
                    Ds_Sql = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES WHERE (CD_ENTRADA = 0)"
                    .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_Sql = String.Empty
                End If
                ' For a new item the number comes from Busca_MaxItem scoped to the parent's
                ' lbl_Cod, which equals ed_Entrada after Carrega_Dados_Cabecalho. CD_USUARIO is
                ' written only on insert; CD_USUARIOAT is rewritten on every save.
                If IsNumeric(Me.ed_NrItem.Text) = False Then .AddNew() : Me.ed_NrItem.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES", "CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text) : .Fields("CD_USUARIO").Value = Codigo_Usuario
                .Fields("CD_ENTRADA").Value = Me.ed_Entrada.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = Me.ed_NrItem.Text
                ' CDbl can parse these fields because Formata_Campos has already replaced
                ' non-numeric text with 0 and formatted it in the current culture.
                .Fields("AL_COMPLEMENTAR").Value = CDbl(Me.txt_AlComplementar.Text)
                .Fields("VL_COMPLEMENTAR").Value = CDbl(Me.txt_VlComplementar.Text)
                .Fields("VL_BASE_COMPLEMENTAR").Value = CDbl(Me.txt_VlBase_Complementar.Text)
                .Fields("CD_OPERACAO").Value = Me.txt_Operacao.Text
                ' Optional material and description are stored as NULL when blank. Localizar's
                ' IsNumeric and IsDBNull checks then leave those controls empty on reload.
                If IsNumeric(Me.txt_Produto.Text) = True Then .Fields("CD_MATERIAL").Value = Me.txt_Produto.Text Else .Fields("CD_MATERIAL").Value = DBNull.Value
                If Trim(Me.txt_OBS.Text) <> "" Then .Fields("DS_DESCRICAO_COMPLEMENTAR").Value = Me.txt_OBS.Text Else .Fields("DS_DESCRICAO_COMPLEMENTAR").Value = DBNull.Value
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            '
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            '
            Codigo_Pesquisado = Me.ed_NrItem.Text
            Call Localizar()
            Call Carrega_Totais_Parcelas()
            '
            If X_Novo_Registro_Item = True Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' The pending edit is cancelled only when the recordset is open and positioned on a
            ' record, so a failed Update does not leave the cursor in edit mode for the next save.
            If TbNFEntradaParcelas.State = 1 AndAlso Not TbNFEntradaParcelas.BOF AndAlso Not TbNFEntradaParcelas.EOF Then TbNFEntradaParcelas.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item whose number is in the global Codigo_Pesquisado for the current entry. The
    ''' recordset is kept open on that row, so a later Gravar updates it in place.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no item was requested, so the call returns without touching the screen.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            '
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            With TbNFEntradaParcelas
                If .State = 1 Then .Close()
                Dim Ds_Sql As String
                ' This reads the SEL_ view rather than the table because the view also returns
                ' DS_LOGIN, DS_LOGINAT, DS_OPERACAO and DS_MATERIAL for the labels below.
                Ds_Sql = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES WHERE (CD_ITEM = " & Codigo_Pesquisado & ")" & " AND(CD_ENTRADA = " & Me.ed_Entrada.Text & ")"
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The global is reset right after the query so a later Localizar without a new
                ' selection returns at the zero check.
                Codigo_Pesquisado = 0
                Ds_Sql = String.Empty
                '
                If .RecordCount <= 0 Then Controla_Botoes(4) : Call Loading_Fim(False) : Exit Sub
                ' Each field is copied only when it holds a number, date or non-null value, so
                ' NULL columns leave the control as Type_Cast set it.
                If IsNumeric(.Fields("CD_ID").Value) Then Me.lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then Me.ed_NrItem.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_OPERACAO").Value) Then Me.txt_Operacao.Text = .Fields("CD_OPERACAO").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then Me.txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("AL_COMPLEMENTAR").Value) Then Me.txt_AlComplementar.Text = .Fields("AL_COMPLEMENTAR").Value
                If IsNumeric(.Fields("VL_BASE_COMPLEMENTAR").Value) Then Me.txt_VlBase_Complementar.Text = .Fields("VL_BASE_COMPLEMENTAR").Value
                If IsNumeric(.Fields("VL_COMPLEMENTAR").Value) Then Me.txt_VlComplementar.Text = .Fields("VL_COMPLEMENTAR").Value
                If IsDBNull(.Fields("DS_DESCRICAO_COMPLEMENTAR").Value) = False Then Me.txt_OBS.Text = .Fields("DS_DESCRICAO_COMPLEMENTAR").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                '
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                '
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_OPERACAO").Value) = False Then Me.lbl_Operacao.Text = .Fields("DS_OPERACAO").Value
                If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value
            End With
            Controla_Botoes(4)
            Call Loading_Fim(False)
            '
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen for a new item. Comando 0 is the user path (key or button) and respects
    ''' btn_Novo and the unsaved-edit prompt. Comando 2 comes from Excluir and also closes the edit
    ''' recordset.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            ' A finalized parent (status 2 or 99) blocks new items entirely, including the Novo(2)
            ' that follows a deletion.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then Exit Sub
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            '
            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then Exit Sub
                If Me.btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
            End If
            ' Closing here makes Gravar's State = 0 branch open a new cursor, instead of calling
            ' AddNew on the recordset of the deleted item.
            If Comando = 2 Then If TbNFEntradaParcelas.State = 1 Then TbNFEntradaParcelas.Close()
            Call Type_Cast(Me)
            '
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the parent nota's header into the read-only fields here. ed_Entrada comes from
    ''' lbl_Cod, and the parent form must still be open for these reads.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            '
            Me.ed_Entrada.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
            Me.ed_Fornecedor.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text
            Me.lab_Fornecedor.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text
            Me.ed_Documento.Text = frm_NotaFiscal_Entrada.txt_Documento.Text
            Me.ed_Especie.Text = frm_NotaFiscal_Entrada.txt_Especie.Text
            Me.ed_DtEntrada.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
            Me.ed_Usuario.Text = frm_NotaFiscal_Entrada.lbl_Usuario.Text
            Me.ed_Carteira.Text = frm_NotaFiscal_Entrada.txt_Carteira.Text
            Me.lab_Carteira.Text = frm_NotaFiscal_Entrada.lbl_Carteira.Text
            Me.ed_FrPagto.Text = frm_NotaFiscal_Entrada.txt_FrPagto.Text
            Me.lab_FrPagto.Text = frm_NotaFiscal_Entrada.lbl_FrPagto.Text
            Me.ed_VlLancamento.Text = frm_NotaFiscal_Entrada.ed_VlTotalNF.Text
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the sum of VL_COMPLEMENTAR for the entry, then reloads the grid and reformats the
    ''' fields. The SUM is wrapped in ISNULL, so an entry with no items yields one row with 0.
    ''' </summary>
    Private Sub Carrega_Totais_Parcelas()
        Try
            Me.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()
            With TbNFEntrada_Total
                Dim Ds_Sql As String

                ' The query is built and opened only while Source is empty, i.e. on the first
                ' call. Later calls re-run that same SQL text, including the entry code of the
                ' first call, through Requery.
                If .Source = "" Then
                    If .State = 1 Then .Close()
                    Ds_Sql = "SELECT ISNULL(SUM(VL_COMPLEMENTAR),0) AS VL_TOTAL" &
                                " FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES" &
                                " WHERE (CD_ENTRADA = " & Me.ed_Entrada.Text &
                                ")"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbNFEntrada_Total, Ds_Sql)
                    Ds_Sql = String.Empty
                End If
                .Requery()
                '
                Me.ed_VlTotal.Text = .Fields("VL_TOTAL").Value
            End With
            '
            Call Carrega_Grid_Parcelas()
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid and the navigation bar to a fresh DataSet of the entry's items ordered by
    ''' CD_ITEM. Both share one BindingSource, so moving in one moves the other.
    ''' </summary>
    Private Sub Carrega_Grid_Parcelas()
        Try
            Dim ds As New DataSet
            Dim BSource As New BindingSource

            Dim Ds_Sql As String
            Ds_Sql = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES" &
                        " WHERE (CD_ENTRADA = " & Me.ed_Entrada.Text &
                        ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Ds_Sql, ds, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES", 0)
            BSource.DataSource = ds
            BSource.DataMember = ds.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES").TableName
            Me.Nav_Bar.BindingSource = BSource
            Me.dgv_Detalhamento.DataSource = BSource
            '
            If Me.dgv_Detalhamento.RowCount = 0 Then
                Me.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' The grid selects row 0 by default, so that selection is cleared before the
                ' remembered row is selected. Row 0 itself is left as the default selection.
                If Me.Linha_Atual > 0 Then
                    Me.dgv_Detalhamento.Rows(0).Selected = False
                    Me.dgv_Detalhamento.Rows(Me.Linha_Atual).Selected = True
                End If
                Me.dgv_Detalhamento.Focus()
            End If
            Call Loading_Fim(False)
            Ds_Sql = String.Empty
            '
            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any non-numeric value with 0 and applies the "Standard" format, which uses
    ''' thousands separators and two decimals in the current culture. Example: 1234.5 becomes
    ''' 1,234.50 under en-US. The CDbl calls elsewhere read this text back in the same culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            Me.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            '
            If IsNumeric(Me.ed_VlTotal.Text) = False Then Me.ed_VlTotal.Text = 0
            If IsNumeric(Me.txt_AlComplementar.Text) = False Then Me.txt_AlComplementar.Text = 0
            If IsNumeric(Me.txt_VlComplementar.Text) = False Then Me.txt_VlComplementar.Text = 0
            If IsNumeric(Me.txt_VlBase_Complementar.Text) = False Then Me.txt_VlBase_Complementar.Text = 0
            Me.txt_AlComplementar.Text = Format(Me.txt_AlComplementar.Text, "Standard")
            Me.txt_VlComplementar.Text = Format(Me.txt_VlComplementar.Text, "Standard")
            Me.txt_VlBase_Complementar.Text = Format(Me.txt_VlBase_Complementar.Text, "Standard")
            Me.ed_VlTotal.Text = Format(Me.ed_VlTotal.Text, "Standard")
            '
            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs from Load before the grid is bound, so the named columns must already exist in the
    ''' designer. Turning AutoGenerateColumns off stops the binding from adding the view's other
    ''' columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            With Me.dgv_Detalhamento
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("AL_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_BASE_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                '
                .AutoGenerateColumns = False
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the entry's remaining items to 1..n in ascending CD_ITEM order with one UPDATE per
    ''' row. The loop reads the client-side copy, so each UPDATE targets the old number. Example:
    ''' items 1, 3, 4 become 1 (no change), 3→2 and 4→3. Each target number is either free or
    ''' vacated by the previous step.
    ''' </summary>
    Private Sub Atualiza_Numero_Parcelas()
        Try
            Dim TbDisponibilidade As New ADODB.Recordset
            '
            ' Declaração de Variáveis Deste Bloco
            Dim Ds_Sql As String
            '
            With TbDisponibilidade
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                '
                Ds_Sql = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES WHERE (CD_ENTRADA = " & Me.ed_Entrada.Text & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbDisponibilidade, Ds_Sql)
                Ds_Sql = String.Empty
                '
                If .RecordCount > 0 Then
                    Dim Contador As Integer = 1
                    .MoveFirst()
                    Do While .EOF = False
                        cnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES SET CD_ITEM = " & Contador & " WHERE (CD_ENTRADA = " & Me.ed_Entrada.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Contador += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
                '
                TbDisponibilidade = Nothing
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and releases the three form-level recordsets before Libera_Form(Me) runs.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Complementar_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNFEntradaParcelas.State = 1 Then TbNFEntradaParcelas.Close()
            TbNFEntradaParcelas = Nothing
            If TbNFEntrada_Total.State = 1 Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for every action. The toolbar buttons send these same shortcut keys, and
    ''' a key counts only when Shift is not held.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Complementar_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then 'Novo Item
                e.Handled = False
                Call Novo(0)
                If Me.txt_VlBase_Complementar.Enabled = True Then Me.txt_VlBase_Complementar.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then 'Gravar
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Imprimir
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Altera
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then 'Excluir
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then 'Cancela
                e.Handled = False
                ' Focus is moved before Cancelar so the field lost-focus and validation events
                ' fire before the screen is reloaded or cleared.
                If Me.txt_VlBase_Complementar.Enabled = True Then Me.txt_VlBase_Complementar.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then 'Tabela
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then 'Sair
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Complementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to the shared Enter_Tab routine.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opens this form with frm_Nome = "CHAMOU_CADASTRO" and an item number,
    ''' only that item is loaded. That early exit also skips the header, totals and maximize steps.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Complementar_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar() : Exit Sub
            End Select
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Parcelas()
            ' For a finalized parent, item 1 is opened so the screen shows data in mode 4 instead
            ' of an empty new item.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then Codigo_Pesquisado = 1 : Call Localizar()
            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions must be loaded first because Novo(0) reaches Controla_Botoes, which reads
    ''' TbPermissoes. The connection and client cursor are set before any Open, and Localizar and
    ''' Gravar open their recordsets without passing a connection.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Complementar_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            '
            With TbNFEntradaParcelas
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbNFEntrada_Total
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            '
            Call Novo(0)
            Call Alinha_Header()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For users with X_Alterar, an editable screen (btn_Editar disabled) prompts to save before
    ''' closing. Afterwards, closing is cancelled whenever an ErrorProvider icon remains on this
    ''' form, including one left by a failed Gravar.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Complementar_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr &
                                       "Salvar Registro?",
                                       MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3,
                                       My.Application.Info.Title)
                        Case Is = vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = vbYes
                            Call Gravar(0)
                        Case Is = vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent itself is closing, the form is disposed directly
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its configured shortcut, so permission and state checks exist
    ''' once, in the KeyDown dispatcher and the methods it calls.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AlComplementar_GotFocus(sender As Object, e As EventArgs) Handles txt_AlComplementar.GotFocus
        Call ComFocus(Me, txt_AlComplementar, "Alíquota Complementar.", 0)
    End Sub

    Private Sub txt_AlComplementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AlComplementar.KeyPress
        ' The character returned by NumerosD replaces the typed one, and the current text is
        ' passed along with the key code. The Produto and Operacao boxes use Numeros without the
        ' text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AlComplementar_LostFocus(sender As Object, e As EventArgs) Handles txt_AlComplementar.LostFocus
        Call SemFocus(Me, txt_AlComplementar, 1)
    End Sub

    ''' <summary>
    ''' Formata_Campos runs first so each CDbl below sees numeric text. When both base and rate are
    ''' positive, the value is base × rate / 100. Example: base 1,000.00 at rate 12.00 gives 120,
    ''' formatted as 120.00.
    ''' </summary>
    Private Sub txt_AlComplementar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AlComplementar.Validating
        Try
            If txt_AlComplementar.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
            If CDbl(Me.txt_AlComplementar.Text) > 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_AlComplementar, "", ErrorIconAlignment.MiddleLeft)
            '
            If CDbl(Me.txt_VlBase_Complementar.Text) > 0 And CDbl(Me.txt_AlComplementar.Text) > 0 Then
                '
                Me.txt_VlComplementar.Text = CDbl(Me.txt_VlBase_Complementar.Text) * (CDbl(Me.txt_AlComplementar.Text) / 100)
                '
                Call Formata_Campos()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlBase_Complementar_GotFocus(sender As Object, e As EventArgs) Handles txt_VlBase_Complementar.GotFocus
        Call ComFocus(Me, txt_VlBase_Complementar, "Valor da Base de Cálculo.", 0)
    End Sub

    Private Sub txt_VlBase_Complementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlBase_Complementar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_Complementar_LostFocus(sender As Object, e As EventArgs) Handles txt_VlBase_Complementar.LostFocus
        Call SemFocus(Me, txt_VlBase_Complementar, 1)
    End Sub

    ''' <summary>
    ''' Formata_Campos runs first so each CDbl here sees numeric text. A base of zero leaves the
    ''' rate and the value unchanged.
    ''' </summary>
    Private Sub txt_VlBase_Complementar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_Complementar.Validating
        Try
            If txt_VlBase_Complementar.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
            If CDbl(Me.txt_VlBase_Complementar.Text) > 0 Then
                Me.txt_AlComplementar.Text = CDbl(Me.txt_VlBase_Complementar.Text) * frm_NotaFiscal_Entrada.txt_VlCotacao.Text
            End If
            '
            If CDbl(Me.txt_VlBase_Complementar.Text) > 0 And CDbl(Me.txt_AlComplementar.Text) > 0 Then
                '
                Me.txt_VlComplementar.Text = CDbl(Me.txt_VlBase_Complementar.Text) * (CDbl(Me.txt_AlComplementar.Text) / 100)
                '
                Call Formata_Campos()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlComplementar_GotFocus(sender As Object, e As EventArgs) Handles txt_VlComplementar.GotFocus
        Call ComFocus(Me, txt_VlComplementar, "Valor Complementar.", 0)
    End Sub

    Private Sub txt_VlComplementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlComplementar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlComplementar_LostFocus(sender As Object, e As EventArgs) Handles txt_VlComplementar.LostFocus
        Call SemFocus(Me, txt_VlComplementar, 1)
    End Sub

    ''' <summary>
    ''' Formata_Campos runs first so CDbl sees numeric text. A zero value leaves the rate field
    ''' unchanged.
    ''' </summary>
    Private Sub txt_VlComplementar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlComplementar.Validating
        Try
            If txt_VlComplementar.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
            If CDbl(Me.txt_VlComplementar.Text) > 0 Then
                Me.txt_AlComplementar.Text = CDbl(Me.txt_VlComplementar.Text) * frm_NotaFiscal_Entrada.txt_VlCotacao.Text
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' lbl_ID is numeric only after Localizar has loaded a stored item. frm_Nome tells the log
        ' search form which screen called it.
        If IsNumeric(Me.lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' The item number from the clicked row goes to Localizar through the global, and the row index
    ''' is kept so later grid reloads reselect it.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Me.Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Material.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key on the field opens the same lookup as the button beside it.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Accepts only an active material (X_ATIVO = 1). An unknown code shows an error and sets
    ''' e.Cancel, which keeps focus on the field. A blank or non-numeric entry clears the label and
    ''' the error because the material is optional, and Gravar stores NULL for it.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()
                Dim TbMateriais As New ADODB.Recordset
                '
                ' Declaração de Variáveis Deste Bloco
                Dim Ds_Sql As String = ""
                '
                With TbMateriais
                    .ActiveConnection = cnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    Ds_Sql = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Me.txt_Produto.Text & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbMateriais, Ds_Sql)
                    Ds_Sql = String.Empty
                    '
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    '
                    TbMateriais = Nothing
                End With
            Else
                Me.lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Operacao.GotFocus
        Call ComFocus(Me, txt_Operacao, "Código do Operação.", 0)
    End Sub

    Private Sub txt_Operacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Operacao.LostFocus
        Call SemFocus(Me, txt_Operacao, 1)
    End Sub

    Private Sub txt_Operacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Operacao_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank code clears the error here, but Gravar flags it again because the operation is
    ''' mandatory at save time. A code is accepted only if its fiscal operation has
    ''' DS_CODIGO_AJUSTE_OPERACAO and DS_UF filled. Non-numeric text gets an error without
    ''' cancelling, so focus may still leave the field.
    ''' </summary>
    Private Sub txt_Operacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Operacao.Validating
        Try
            If Trim(Me.txt_Operacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Operacao.Text = ""
                Exit Sub
            End If
            If txt_Operacao.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Operacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação."
                Application.DoEvents()
                Dim TbOperacao As New ADODB.Recordset
                Dim DS_SQL As String = ""
                '
                With TbOperacao
                    .ActiveConnection = cnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    DS_SQL = "SELECT DS_OPERACAO_FISCAL FROM DBO.TBL_OPERACAO_FISCAL WHERE (CD_OPERACAO_FISCAL = " & Me.txt_Operacao.Text & ") AND (DS_CODIGO_AJUSTE_OPERACAO IS NOT NULL) AND (DS_UF IS NOT NULL)"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbOperacao, DS_SQL)
                    DS_SQL = String.Empty
                    '
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Operacao.Text = .Fields("DS_OPERACAO_FISCAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    '
                    TbOperacao = Nothing
                End With
            Else
                Me.lbl_Operacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao, "Código da Operação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operacao_Click(sender As Object, e As EventArgs) Handles btn_Operacao.Click
        Try
            ' The "_Operacao" suffix lets the shared three-column search form tell this lookup
            ' apart from the material search, which passes Me.Name unchanged.
            frm_Nome = Me.Name & "_Operacao"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Contratos_Gestao_Indices", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Complementares", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter asks to save unless the modifiers are exactly Control, so Ctrl+Enter is left to
        ' the text box. A "Yes" goes through Gravar with all of its checks.
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                           My.Application.Info.Title) = vbYes Then Call Gravar(0)
            End If
        End If
    End Sub

End Class
