Imports ADODB
Public Class frm_Pedidos_Itens_Informacoes_Tecnicas
    ''' <summary>
    ''' Holds the row for the current order and item. Localizar opens it on the view
    ''' SEL_PEDIDOS_ITENS_INFORMACOES_TECNICAS. Gravar opens an empty query on the table when it is
    ''' closed. Gravar then writes through whichever query is open, using a dynamic cursor with
    ''' pessimistic locking.
    ''' </summary>
    Dim TbInformacoes As New ADODB.Recordset
    ''' <summary>
    ''' Its connection and client-side cursor are set in Load, and it is closed and released in
    ''' FormClosed alongside the other recordsets.
    ''' </summary>
    Dim TbInformacoes_Total As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive
    ''' Controla_Botoes, Relatorio and FormClosing. Every read assumes the recordset is open and
    ''' sits on a row.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Set in Shown from TBL_STATUS_GLOBAL for the order's status. While True, Alterar refuses with
    ''' a message and Novo returns at once, so a finalized order cannot be changed from this form.
    ''' </summary>
    Dim X_Finalizacao As Boolean = False
    ''' <summary>
    ''' Both are one-element String arrays. Controla_Botoes(4) compares them to log changes, and it
    ''' treats a length of 1 as "no earlier snapshot yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens TbPermissoes for this form's Name and the logged user. When none of the three flags is
    ''' set, it appends " - SOMENTE LEITURA" to the caption. There is no Return statement, so
    ''' callers receive the Byte default of 0. Load calls Get_Permissao_Usuario rather than this
    ''' method.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status label repaint before the query blocks the UI thread; the
            ' same pattern recurs before each long step in this form.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Permissions are keyed on the form's Name plus Codigo_Usuario, and only the first
                ' returned row is read.
                Dim Vg_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Vg_Sql)
                Vg_Sql = ""
                ' With no matching row, reading a field at EOF raises an ADO error. That error
                ' lands in the Catch, leaving the caption unchanged.
                If .Fields.Item("X_INCLUIR").Value = False And .Fields.Item("X_EXCLUIR").Value = False And .Fields.Item("X_ALTERAR").Value = False Then
                    Text = Text + " - SOMENTE LEITURA"
                End If
            End With
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Function

    ''' <summary>
    ''' Icons come from frm_Principal.img_Menus by fixed position, skipping 3 and using 96 for the
    ''' history button. An index beyond the list throws, and the Catch then leaves the remaining
    ''' buttons without images.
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
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the toolbar and fields in one of three states: 1 for a new blank record, 3 for editing
    ''' a loaded record, and 4 for viewing after load, save or cancel. Any other value only runs the
    ''' read-only check and resets the status text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' Se Não Houver Permissão de Acesso: Botões Desabilitados
            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                ' A user with none of the three permissions is locked read-only whatever Comando
                ' asks. This also skips the Case 4 snapshot and change logging.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Botão Novo
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means the first Case 4 after
                        ' this only records a baseline. For example: after Novo and a save,
                        ' Localizar runs Case 4 with Anterior.Length = 1, so nothing is logged and
                        ' the snapshot becomes the baseline. A later edit and save then compares
                        ' against it and logs the differences.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Focus moves only when the field was unlocked by Habilita_Campo(1, Me).
                        ' Calling Focus on a disabled box has no effect.
                        If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Botão Editar
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Delete while editing needs its own permission, separate from
                            ' X_ALTERAR.
                            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        ' Botão Salvar / Consultar / Cancelar
                        Call Habilita_Campo(2, Me)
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
                        ' Vetor Atual
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Only a previous Case 4 can leave Anterior longer than one element, so
                        ' changes are written against TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS and
                        ' the record key in lbl_ID only from the second snapshot on.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' The report needs a saved order. Gravar validates and flags the empty field, and the
            ' re-check stops the print when the order code is still not numeric.
            If IsNumeric(ed_Pedido.Text) = False Then
                Call Gravar(0)
                If IsNumeric(ed_Pedido.Text) = False Then Exit Sub
            Else
                ' With edit permission, a disabled Editar button means the form is in new or edit
                ' mode, so unsaved changes may exist and the user is offered a save first.
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The print settings form is shown before the report starts.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The record filter keys on the order code only, so every item of the order is
            ' included. For order 1520 the text becomes
            ' "{SEL_PEDIDOS_ITENS_INFORMACOES_TECNICAS.CD_PEDIDO} = 1520".
            Ds_Formula_Relatorio = "{SEL_PEDIDOS_ITENS_INFORMACOES_TECNICAS.CD_PEDIDO} = " & ed_Pedido.Text

            Call Centra_Relatorio("rel_Materiais_Informacoes_Contrato.lay", "DADOS PARA CONTRATO.", "Relatório de Informações para Emissão de Contrato")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
            Application.DoEvents()
            ' The finalization check runs before the button check so the user gets the explanatory
            ' message even when Editar is disabled.
            If X_Finalizacao = True Then
                MsgBox("Atenção! Pedido já Finalizado! Impossível Fazer Alterações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' The keyboard shortcut reaches this method whatever the button state, so the Enabled
            ' flag acts as the guard against entering edit mode twice or without permission.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' With a saved order it reloads the stored row through Localizar, discarding unsaved edits.
    ''' Otherwise it resets the form and returns to new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(ed_Pedido.Text) = True Then
                ' Codigo_Pesquisado is the shared hand-off that Localizar reads and then clears.
                Codigo_Pesquisado = ed_Pedido.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the information for this order and item after a confirmation that defaults to No.
    ''' Without an order, it instead confirms abandoning the entry. Both confirmed paths end by
    ''' disposing the form.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(ed_Pedido.Text) = True Then
                If MsgBox("Confirma Exclusão das Informações do Produto : " & lbl_Material.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Loading_Inicia(False)
                ' The delete condition uses the order text as typed and Val of the item. A
                ' non-numeric item box becomes 0.
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", "(CD_PEDIDO = " & ed_Pedido.Text & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            st_Status.Text = "Pronto."
            Dispose()
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, inserts or updates the row for the current order and item, then reloads it
    ''' through Localizar. The Enabled flag on Salvar gates it, so callers such as Relatorio, Novo
    ''' and FormClosing do nothing when the form is not in new or edit mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Faz o Form perder o Foco para que o Evento Lost Focus seja Disparado em Todos os Campos antes da Gravação.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Both keys must be numeric. Verifica_ErrorProvider checks the whole form, so an error
            ' set earlier by any other handler also blocks the save.
            If IsNumeric(ed_Pedido.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Pedido, "Código do Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(ed_Item.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Item, "Código do Item é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' Cria uma Tabela Sem Dados para Poder Achar um Registro e Consultar antes da Deleção
            With TbInformacoes
                ' When Localizar has already opened the view, the recordset stays on the loaded
                ' row and the update below edits it. When closed, the CD_PEDIDO = 0 query yields
                ' an empty, writable set ready for AddNew.
                If .State = 0 Then   ' 0 = Fechado
                    Dim Vg_Sql As String = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS WHERE (CD_PEDIDO = 0)"
                    .Open(Vg_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Vg_Sql = ""
                End If

                ' An existing row is detected in the database rather than in the recordset. When
                ' the count is positive, the code relies on TbInformacoes already sitting on that
                ' row from Localizar. For example, order 1520 item 3 with no row gets AddNew, and
                ' CD_USUARIO is written only then, so an existing row keeps its original creator.
                If Busca_Count("TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", "CD_PEDIDO = " & ed_Pedido.Text & " AND CD_ITEM = " & ed_Item.Text) <= 0 Then
                    ' Cria um Novo Registro e Seta o Cursor no Final da Tabela Independente do TbInformacoes estar vazia ou não.
                    .AddNew()
                    ' Os Itens abaixo somente serão Gravados uma Vez
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The key and the last-updating user are written on both the insert and the update
                ' path.
                .Fields.Item("CD_PEDIDO").Value = ed_Pedido.Text
                .Fields.Item("CD_ITEM").Value = ed_Item.Text
                .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario

                ' Blank or whitespace-only text is stored as NULL, and other text is stored
                ' untrimmed. For example, "   " becomes NULL while " motor " is saved with its
                ' spaces. Each field below follows the same rule.
                If Not Trim(txt_Caracteristicas.Text) = "" Then .Fields.Item("DS_CARACTERISTICA").Value = txt_Caracteristicas.Text Else .Fields.Item("DS_CARACTERISTICA").Value = System.DBNull.Value
                If Not Trim(txt_Sensores.Text) = "" Then .Fields.Item("DS_SENSORES").Value = txt_Sensores.Text Else .Fields.Item("DS_SENSORES").Value = System.DBNull.Value
                If Not Trim(txt_Regulagens.Text) = "" Then .Fields.Item("DS_REGULAGEM").Value = txt_Regulagens.Text Else .Fields.Item("DS_REGULAGEM").Value = System.DBNull.Value
                If Not Trim(txt_Acionamento.Text) = "" Then .Fields.Item("DS_ACIONAMENTO").Value = txt_Acionamento.Text Else .Fields.Item("DS_ACIONAMENTO").Value = System.DBNull.Value
                If Not Trim(txt_Producao.Text) = "" Then .Fields.Item("DS_PRODUCAO").Value = txt_Producao.Text Else .Fields.Item("DS_PRODUCAO").Value = System.DBNull.Value
                If Not Trim(txt_Vantagens.Text) = "" Then .Fields.Item("DS_VANTAGEM").Value = txt_Vantagens.Text Else .Fields.Item("DS_VANTAGEM").Value = System.DBNull.Value
                If Not Trim(txt_Funcionamento.Text) = "" Then .Fields.Item("DS_FUNCIONAMENTO").Value = txt_Funcionamento.Text Else .Fields.Item("DS_FUNCIONAMENTO").Value = System.DBNull.Value
                If Not Trim(txt_Garantia.Text) = "" Then .Fields.Item("DS_GARANTIA").Value = txt_Garantia.Text Else .Fields.Item("DS_GARANTIA").Value = System.DBNull.Value
                If Not Trim(txt_StartUP.Text) = "" Then .Fields.Item("DS_STARTUP").Value = txt_StartUP.Text Else .Fields.Item("DS_STARTUP").Value = System.DBNull.Value
                If Not Trim(txt_Exclusoes.Text) = "" Then .Fields.Item("DS_EXCLUSAO").Value = txt_Exclusoes.Text Else .Fields.Item("DS_EXCLUSAO").Value = System.DBNull.Value
                If Not Trim(txt_OBSFinanciamento.Text) = "" Then .Fields.Item("OBS_FINAME").Value = txt_OBSFinanciamento.Text Else .Fields.Item("OBS_FINAME").Value = System.DBNull.Value
                If Not Trim(txt_OBSGeral.Text) = "" Then .Fields.Item("DS_OBSERVACAO").Value = txt_OBSGeral.Text Else .Fields.Item("DS_OBSERVACAO").Value = System.DBNull.Value
                If Not Trim(txt_Pagamento.Text) = "" Then .Fields.Item("DS_PERCENTUAL_TOTAL_PAGAMENTO").Value = txt_Pagamento.Text Else .Fields.Item("DS_PERCENTUAL_TOTAL_PAGAMENTO").Value = System.DBNull.Value

                ' The update time comes from the database server, so it does not depend on the
                ' workstation clock.
                .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor()
                ' Update commits the pending insert or edit. An error from here on skips the
                ' reload below and goes to the Catch.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading refreshes the ID, dates and user labels and ends in Controla_Botoes(4),
            ' which also logs changes against the previous snapshot.
            Codigo_Pesquisado = ed_Pedido.Text
            Call Localizar()
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            ' Pending edits are cancelled only when the recordset is open and on a row, so a
            ' failed save does not leave it in edit mode for the next Gravar.
            If TbInformacoes.State = 1 AndAlso Not TbInformacoes.BOF AndAlso Not TbInformacoes.EOF Then TbInformacoes.CancelUpdate()
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row for Codigo_Pesquisado and the current item into the fields. It then refreshes
    ''' the header from frm_Pedidos_Itens and switches to view mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' With no pending code there is nothing to load, and the form stays as it is.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            ' Columns that come back NULL are skipped below, so those controls keep whatever this
            ' call leaves in them.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbInformacoes
                ' ADO refuses to open a recordset that is already open, so the previous query is
                ' closed first.
                If .State = 1 Then .Close()
                ' The order comes from Codigo_Pesquisado but the item from ed_Item. Val turns an
                ' empty item box into 0, which matches no item.
                Dim Vg_Sql As String = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS_INFORMACOES_TECNICAS WHERE (CD_PEDIDO = " & Codigo_Pesquisado & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")"
                .Open(Vg_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clearing the hand-off makes a later call without a new code stop at the first
                ' check.
                Codigo_Pesquisado = Nothing
                Vg_Sql = ""
                ' RecordCount is a real count here because Load set a client-side cursor. With no
                ' row the form goes straight to view mode and returns without refreshing the
                ' header.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    ' lbl_ID keeps the row's CD_ID. It is the key for change logging in
                    ' Controla_Botoes and the gate for the history button.
                    If IsNumeric(.Fields.Item("CD_ID").Value) Then lbl_ID.Text = .Fields.Item("CD_ID").Value
                    If Not IsDBNull(.Fields.Item("DS_CARACTERISTICA").Value) Then txt_Caracteristicas.Text = .Fields.Item("DS_CARACTERISTICA").Value
                    If Not IsDBNull(.Fields.Item("DS_SENSORES").Value) Then txt_Sensores.Text = .Fields.Item("DS_SENSORES").Value
                    If Not IsDBNull(.Fields.Item("DS_REGULAGEM").Value) Then txt_Regulagens.Text = .Fields.Item("DS_REGULAGEM").Value
                    If Not IsDBNull(.Fields.Item("DS_ACIONAMENTO").Value) Then txt_Acionamento.Text = .Fields.Item("DS_ACIONAMENTO").Value
                    If Not IsDBNull(.Fields.Item("DS_PRODUCAO").Value) Then txt_Producao.Text = .Fields.Item("DS_PRODUCAO").Value
                    If Not IsDBNull(.Fields.Item("DS_VANTAGEM").Value) Then txt_Vantagens.Text = .Fields.Item("DS_VANTAGEM").Value
                    If Not IsDBNull(.Fields.Item("DS_FUNCIONAMENTO").Value) Then txt_Funcionamento.Text = .Fields.Item("DS_FUNCIONAMENTO").Value
                    If Not IsDBNull(.Fields.Item("DS_GARANTIA").Value) Then txt_Garantia.Text = .Fields.Item("DS_GARANTIA").Value
                    If Not IsDBNull(.Fields.Item("DS_STARTUP").Value) Then txt_StartUP.Text = .Fields.Item("DS_STARTUP").Value
                    If Not IsDBNull(.Fields.Item("DS_EXCLUSAO").Value) Then txt_Exclusoes.Text = .Fields.Item("DS_EXCLUSAO").Value
                    If Not IsDBNull(.Fields.Item("OBS_FINAME").Value) Then txt_OBSFinanciamento.Text = .Fields.Item("OBS_FINAME").Value
                    If Not IsDBNull(.Fields.Item("DS_OBSERVACAO").Value) Then txt_OBSGeral.Text = .Fields.Item("DS_OBSERVACAO").Value
                    If Not IsDBNull(.Fields.Item("DS_PERCENTUAL_TOTAL_PAGAMENTO").Value) Then txt_Pagamento.Text = .Fields.Item("DS_PERCENTUAL_TOTAL_PAGAMENTO").Value
                    ' Dates are shown only when the column holds a valid date.
                    If IsDate(.Fields.Item("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields.Item("DT_CADASTRO").Value
                    If IsDate(.Fields.Item("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields.Item("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    ' The login names come from the view's joined columns, not from the table that
                    ' Gravar writes.
                    If Not IsDBNull(.Fields.Item("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields.Item("DS_LOGIN").Value
                    If Not IsDBNull(.Fields.Item("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields.Item("DS_LOGINAT").Value
                End If
            End With
            ' The header is refreshed after the row so the order, item and product labels match
            ' frm_Pedidos_Itens before Case 4 takes the screen snapshot.
            Call Carrega_Dados_Cabecalho()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user action: it honours the Novo button and offers to save when the form is
    ''' in new or edit mode. Comando 2 closes TbInformacoes so the next Gravar opens the empty query
    ''' and inserts.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' Finalized orders cannot start a new record.
            If X_Finalizacao = True Then Exit Sub
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then If TbInformacoes.State = 1 Then TbInformacoes.Close()
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the order, item and product from the open frm_Pedidos_Itens default instance, so that
    ''' form must already show the item being detailed.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Pedido.Text = frm_Pedidos_Itens.ed_Pedido.Text
            ed_Item.Text = frm_Pedidos_Itens.ed_Item.Text
            lbl_Material.Text = frm_Pedidos_Itens.txt_Produto.Text
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

#Region "Tratamento Tecla Enter nos KeyPress"

    ''' <summary>
    ''' Only the status text changes here, so calls to it have no effect on the field values.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub
#End Region

#Region "Form"

    ''' <summary>
    ''' Each recordset is closed only when State = 1 (open) and then released. Libera_Form runs
    ''' last.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Informacoes_Tecnicas_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbInformacoes.State = 1 Then TbInformacoes.Close()
            TbInformacoes = Nothing
            If TbInformacoes_Total.State = 1 Then TbInformacoes_Total.Close()
            TbInformacoes_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatch. The toolbar buttons send these same keys through SendKeys, so
    ''' mouse and keyboard take one path. Comparing e.Shift with 0 means Shift is not held.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Informacoes_Tecnicas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The Novo key only moves focus to the first field; it does not call Novo.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves before Cancelar reloads or resets, so the first field is active
                ' afterwards when enabled.
                If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for the table written by Gravar and the view read by
                ' Localizar.
                Call Informacao_Tabelas(Me, "TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", "SEL_PEDIDOS_ITENS_INFORMACOES_TECNICAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Informacoes_Tecnicas_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order of steps: a direct load when the caller is CHAMOU_CADASTRO, otherwise header,
    ''' existence check, finalization check and maximize. The CHAMOU_CADASTRO path exits early, so
    ''' X_Finalizacao stays False there.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Informacoes_Tecnicas_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Carrega_Dados_Cabecalho()
            Call Formata_Campos()
            ' Val makes empty boxes count as 0, so a blank header finds no row and the form stays
            ' blank.
            If Busca_Count("TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", "CD_PEDIDO = " & Val(ed_Pedido.Text) & " AND CD_ITEM = " & Val(ed_Item.Text)) > 0 Then
                Codigo_Pesquisado = ed_Pedido.Text
                Call Localizar()
            End If
            frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
            Application.DoEvents()
            ' The finalization flag is read from TBL_STATUS_GLOBAL using the status shown on
            ' frm_Pedidos. Val turns an empty status into CD_STATUS = 0.
            X_Finalizacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_FINALIZACAO", "TBL_STATUS_GLOBAL", "CD_STATUS = " & Val(frm_Pedidos.txt_Status.Text), "", "")
            ' Finalized orders are loaded again. If no row exists, Localizar still ends in
            ' Controla_Botoes(4).
            If X_Finalizacao = True Then
                Codigo_Pesquisado = ed_Pedido.Text
                Call Localizar()
            End If
            Me.WindowState = FormWindowState.Maximized
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions load first because every later button decision reads TbPermissoes. The
    ''' connection and client cursor are set here so the later Open calls can omit the connection
    ''' argument and still get a real RecordCount.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Informacoes_Tecnicas_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbInformacoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbInformacoes_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with edit permission are asked. ADO field names are case-insensitive, so
    ''' "X_Alterar" reads the same flag as "X_ALTERAR".
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Informacoes_Tecnicas_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                ' A disabled Editar button means new or edit mode, where unsaved changes may
                ' exist.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open with its edits.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Choosing No while the MDI parent is closing disposes this form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' This line overrides any earlier e.Cancel. If Gravar left validation errors, the
                ' form stays open; after No the errors were cleared, so it closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

#End Region

#Region "Botões da Barra de Menus"

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
    End Sub

    ''' <summary>
    ''' Each toolbar button converts its command code to a key name with Busca_Descricao_Tecla and
    ''' sends that key. KeyDown then runs the same branch as the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

#End Region

#Region "Campos"

    ''' <summary>
    ''' Each text box pairs ComFocus, with a hint text, on entry and SemFocus on exit. Gravar
    ''' depends on these LostFocus handlers running before it validates.
    ''' </summary>
    Private Sub txt_Caracteristicas_GotFocus(sender As Object, e As EventArgs) Handles txt_Caracteristicas.GotFocus
        Call ComFocus(Me, txt_Caracteristicas, "Especificações de Características.")
    End Sub

    Private Sub txt_Caracteristicas_LostFocus(sender As Object, e As EventArgs) Handles txt_Caracteristicas.LostFocus
        Call SemFocus(Me, txt_Caracteristicas)
    End Sub

    Private Sub txt_Sensores_GotFocus(sender As Object, e As EventArgs) Handles txt_Sensores.GotFocus
        Call ComFocus(Me, txt_Sensores, "Especificações de Sensores.")
    End Sub

    Private Sub txt_Sensores_LostFocus(sender As Object, e As EventArgs) Handles txt_Sensores.LostFocus
        Call SemFocus(Me, txt_Sensores)
    End Sub

    Private Sub txt_Regulagens_GotFocus(sender As Object, e As EventArgs) Handles txt_Regulagens.GotFocus
        Call ComFocus(Me, txt_Regulagens, "Especificações das Regulagens.")
    End Sub

    Private Sub txt_Regulagens_LostFocus(sender As Object, e As EventArgs) Handles txt_Regulagens.LostFocus
        Call SemFocus(Me, txt_Regulagens)
    End Sub

    Private Sub txt_Acionamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Acionamento.GotFocus
        Call ComFocus(Me, txt_Acionamento, "Especificações do Acionamento.")
    End Sub

    Private Sub txt_Acionamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Acionamento.LostFocus
        Call SemFocus(Me, txt_Acionamento)
    End Sub

    Private Sub txt_Producao_GotFocus(sender As Object, e As EventArgs) Handles txt_Producao.GotFocus
        Call ComFocus(Me, txt_Producao, "Especificações da Produção.")
    End Sub

    Private Sub txt_Producao_LostFocus(sender As Object, e As EventArgs) Handles txt_Producao.LostFocus
        Call SemFocus(Me, txt_Producao)
    End Sub

    Private Sub txt_Vantagens_GotFocus(sender As Object, e As EventArgs) Handles txt_Vantagens.GotFocus
        Call ComFocus(Me, txt_Vantagens, "Especificações das Vantagens.")
    End Sub

    Private Sub txt_Vantagens_LostFocus(sender As Object, e As EventArgs) Handles txt_Vantagens.LostFocus
        Call SemFocus(Me, txt_Vantagens)
    End Sub

    Private Sub txt_Funcionamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Funcionamento.GotFocus
        Call ComFocus(Me, txt_Funcionamento, "Especificações do Funcionamento.")
    End Sub

    Private Sub txt_Funcionamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Funcionamento.LostFocus
        Call SemFocus(Me, txt_Funcionamento)
    End Sub

    Private Sub txt_Garantia_GotFocus(sender As Object, e As EventArgs) Handles txt_Garantia.GotFocus
        Call ComFocus(Me, txt_Garantia, "Especificações da Garantia.")
    End Sub

    Private Sub txt_Garantia_LostFocus(sender As Object, e As EventArgs) Handles txt_Garantia.LostFocus
        Call SemFocus(Me, txt_Garantia)
    End Sub

    Private Sub txt_StartUP_GotFocus(sender As Object, e As EventArgs) Handles txt_StartUP.GotFocus
        Call ComFocus(Me, txt_StartUP, "Especificações do Start-UP.")
    End Sub

    Private Sub txt_StartUP_LostFocus(sender As Object, e As EventArgs) Handles txt_StartUP.LostFocus
        Call SemFocus(Me, txt_StartUP)
    End Sub

    Private Sub txt_Exclusoes_GotFocus(sender As Object, e As EventArgs) Handles txt_Exclusoes.GotFocus
        Call ComFocus(Me, txt_Exclusoes, "Especificações das Exclusões.")
    End Sub

    Private Sub txt_Exclusoes_LostFocus(sender As Object, e As EventArgs) Handles txt_Exclusoes.LostFocus
        Call SemFocus(Me, txt_Exclusoes)
    End Sub

    Private Sub txt_OBSFinanciamento_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSFinanciamento.GotFocus
        Call ComFocus(Me, txt_OBSFinanciamento, "Observações Financiamento.")
    End Sub

    Private Sub txt_OBSFinanciamento_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSFinanciamento.LostFocus
        Call SemFocus(Me, txt_OBSFinanciamento)
    End Sub

    Private Sub txt_Pagamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Pagamento.GotFocus
        Call ComFocus(Me, txt_Pagamento, "Condições de Pagamento.")
    End Sub

    Private Sub txt_Pagamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Pagamento.LostFocus
        Call SemFocus(Me, txt_Pagamento)
    End Sub

    Private Sub txt_OBSGeral_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSGeral.GotFocus
        Call ComFocus(Me, txt_OBSGeral, "Observações Gerais.")
    End Sub

    Private Sub txt_OBSGeral_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSGeral.LostFocus
        Call SemFocus(Me, txt_OBSGeral)
    End Sub

#End Region

    ''' <summary>
    ''' The tab is matched by its caption text. A tab whose caption differs from these strings, even
    ''' by an accent, moves no focus.
    ''' </summary>
    Private Sub tab_Informacoes_Click(sender As Object, e As EventArgs) Handles tab_Informacoes.Click
        Select Case tab_Informacoes.SelectedTab.Text
            Case "Características"
                If txt_Caracteristicas.Enabled = True Then txt_Caracteristicas.Focus()
            Case "Sensores"
                If txt_Sensores.Enabled = True Then txt_Sensores.Focus()
            Case "Regulagens"
                If txt_Regulagens.Enabled = True Then txt_Regulagens.Focus()
            Case "Acionamento"
                If txt_Acionamento.Enabled = True Then txt_Acionamento.Focus()
            Case "Produção"
                If txt_Producao.Enabled = True Then txt_Producao.Focus()
            Case "Vantagens"
                If txt_Vantagens.Enabled = True Then txt_Vantagens.Focus()
            Case "Funcionamento"
                If txt_Funcionamento.Enabled = True Then txt_Funcionamento.Focus()
            Case "Garantia"
                If txt_Garantia.Enabled = True Then txt_Garantia.Focus()
            Case "Start-UP"
                If txt_StartUP.Enabled = True Then txt_StartUP.Focus()
            Case "Exclusões"
                If txt_Exclusoes.Enabled = True Then txt_Exclusoes.Focus()
            Case "Observações Financiamento"
                If txt_OBSFinanciamento.Enabled = True Then txt_OBSFinanciamento.Focus()
            Case "Pagamento / Preço Total"
                If txt_Pagamento.Enabled = True Then txt_Pagamento.Focus()
            Case "Observações Gerais"
                If txt_OBSGeral.Enabled = True Then txt_OBSGeral.Focus()
        End Select
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The history is available only for a saved row, which is when lbl_ID holds a numeric
        ' CD_ID.
        If IsNumeric(lbl_ID.Text) Then
            ' frm_Nome is the same shared value that Shown checks for CHAMOU_CADASTRO; it is set
            ' to this form's Name before the log search opens.
            frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
End Class
