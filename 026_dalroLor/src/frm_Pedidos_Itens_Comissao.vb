' Windows form that edits the sales-commission rows (vendor code, percentage and notes) attached
' to one item of an order, shown in a grid and stored in TBL_PEDIDOS_ITENS_COMISSOES. It is opened
' from either frm_Pedidos_Itens or frm_Pedidos_Rapido, and reads the order number, client, date,
' product and item number from whichever form frm_Chamou_Comissao names. Load passes TbPermissoes
' to Get_Permissao_Usuario and starts a blank entry, then Shown records the caller and fills the
' header, count and grid. Most toolbar clicks send the matching shortcut key, so actions run
' through KeyDown into Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. Controla_Botoes
' moves the form among new (1), edit (3) and idle (4) states. Gravar writes through
' TbComissaoItens and then Localizar reloads the saved row, so the two share that recordset,
' Codigo_Pesquisado and lbl_ID.
Imports dalroLor.Procedures

Partial Public Class frm_Pedidos_Itens_Comissao
    ''' <summary>
    ''' Recordset shared by Gravar and Localizar. Localizar opens it on the
    ''' SEL_PEDIDOS_ITENS_COMISSOES view at the found row, and Gravar reuses it while it is open.
    ''' Gravar opens it on the table only when it is closed, which Novo(2) and the Localizar reopen
    ''' arrange.
    ''' </summary>
    Dim TbComissaoItens As New ADODB.Recordset
    ''' <summary>
    ''' Count of commission rows for the order. It is opened once, and afterwards
    ''' Carrega_Totais_Itens only requeries it.
    ''' </summary>
    Dim TbComissao_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user. X_INCLUIR, X_ALTERAR and X_EXCLUIR gate every action,
    ''' and all three False means read-only.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index that Carrega_Grid_Itens reselects after a reload. A double-click sets it and
    ''' a delete decrements it.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Name of the calling form, copied from the global frm_Chamou in Shown. Only
    ''' "frm_Pedidos_Itens" and "frm_Pedidos_Rapido" are recognised by the header, save, search and
    ''' bulk-update code.
    ''' </summary>
    Dim frm_Chamou_Comissao As String
    Dim X_Finalizacao As Boolean = False
    ''' <summary>
    ''' Screen snapshots compared in Controla_Botoes(4). A one-element array (ReDim to 0) marks that
    ''' no earlier snapshot exists yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Builds the permission query from this form's name and the user's code and opens it into
    ''' TbPermissoes. When the row grants neither insert, delete nor edit, it appends " - SOMENTE
    ''' LEITURA" to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking database call that follows.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Query As String = "SELECT * FROM " &
                                  "DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " &
                                  "(DS_NOMEFORM = '" & Me.Name & "') AND " &
                                  "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            ' Abrir_RecordSet receives the method and form names along with the recordset and the
            ' SQL text.
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Query)
            Query = String.Empty

            'VERIFICA A PERMISSÃO DO COMANDO "EXCLUIR" PARA DETERMINAR SE ESTE FORMULÁRIO É APENAS PARA "CONSULTA"
            If TbPermissoes.Fields("X_INCLUIR").Value = False _
            And TbPermissoes.Fields("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                'MODIFICA A SAUDAÇAO DE "BEM VINDO" PARA "SOMENTE LEITURA"
                Me.Text = Me.Text & " - " & "SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Images come from frm_Principal's shared list by position. An index outside that list
            ' throws, and any buttons after it keep no image.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            btn_Atualiza_Comissao_Vendedor_Atual.Image = frm_Principal.img_Menus.Images.Item(11)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 starts a new entry, 3 enters editing, 4 returns to
    ''' idle after a save, load or cancel. Other values change only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Se for Somente Leitura Desabilita Botões
            If TbPermissoes.Fields("X_INCLUIR").Value = False _
            And TbPermissoes.Fields("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Read-only users get locked fields and no write buttons whatever Comando asks
                ' for; 2 is the same argument used in every branch that disables saving.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' Comando 2 has no case here, so it leaves buttons as they are.
                Select Case Comando

                    ' Habilita para um Novo Registro
                    Case 1
                        ' Se tiver Permissão de Incluir Novos Registros
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            ' With insert permission, fields open for typing and Excluir stays
                            ' enabled so an unsaved entry can be abandoned through it.
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Resetting both snapshots to one element means the first idle state after
                        ' a new entry only stores a snapshot and passes nothing to
                        ' Grava_Vetor_Dados_Tela.
                        ReDim Vetor_Dados_Atual(0)

                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Vendedor.Enabled Then txt_Vendedor.Focus()

                        ' Zero-fills the numeric boxes and then refills the header from the
                        ' calling form, because a new entry always belongs to the item that form
                        ' is showing.
                        Formata_Campos()

                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                        ' Se for Alteração 
                    Case 3
                        ' Se tiver Permissão de Alterar Novos Registro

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

                        ' Habilita após Cancelar ou Salvar 
                    Case 4
                        ' Idle state locks the fields; Novo and Editar follow the user's insert
                        ' and edit permissions, while Salvar, Excluir and Cancelar are disabled.
                        Call Habilita_Campo(2, Me)
                        ' Se tiver Permissão de Incluir Novos Registro

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        ' Se tiver Permissão de Alterar  Registro
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()
                        ' Example: on the first load Anterior has one element, so nothing is
                        ' passed and Anterior takes the loaded screen. After the next save and
                        ' reload, both arrays hold more than one element and are passed together
                        ' with the row id in lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_ITENS_COMISSOES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' This assignment shares the array reference, so Anterior holds exactly
                        ' what Carrega_Vetor_Dados_Tela returned on this call.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' An unsaved entry is saved first, and the report is abandoned if that still leaves no id, for
    ''' example when validation failed. A saved record that is being edited (Editar disabled) gets a
    ''' save prompt, but only for users with edit permission.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' Verificar Permissão Antes de Gravar
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Fecha Registro Anterior caso tenha sido alterado
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The order number is inserted unquoted into the report selection formula, so it must
            ' be numeric text for the formula to parse.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_PEDIDO} = " & ed_Lancamento.Text

            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A disabled Editar means the form is already in new or edit mode or the user lacks edit
    ''' permission, so the call does nothing.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' Se já estiver no modo de Inclusão, Sai...
            If (btn_Editar.Enabled = False) Then Exit Sub

            Controla_Botoes(3)

            If txt_Vendedor.Enabled Then txt_Vendedor.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric id means a saved record, so cancelling reloads it by its item number and discards
    ''' the screen edits. Otherwise the form is reset to a fresh new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then

                ' Se estiver editando 
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()

            Else

                ' Se estiver incluindo novo 
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' The button state doubles as the permission and mode check for the Delete shortcut
            ' key.
            If (btn_Excluir.Enabled = False) Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' DefaultButton2 makes No the default answer, so pressing Enter keeps the record.
                If MsgBox("Confirma Exclusão da Comissão do Vendedor : " & lbl_Vendedor.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                ' The row is identified by order, order item and commission item number, matching
                ' the key Gravar writes.
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_COMISSOES", "(CD_PEDIDO = " & Val(ed_Lancamento.Text) & ") AND (CD_ITEM_PEDIDO = " & lab_NrItem_Pedido.Text & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Moves the remembered grid row up one, because the deleted row disappears and the
                ' later rows shift down.
                Linha_Atual -= 1
                ' Renumbers the remaining commission items so their numbers stay consecutive.
                Call Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Refreshes the count and the grid, then Novo(2) closes TbComissaoItens so the next
            ' save opens the table afresh for AddNew.
            Call Carrega_Totais_Itens()

            Call Novo(2)

            If txt_Vendedor.Enabled Then txt_Vendedor.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' The Salvar button state is the gate, so the shortcut key, Relatorio, Novo and the
            ' notes Enter key cannot save in idle or read-only state.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab keystroke so the field currently being typed in loses focus.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' CAMPOS OBRIGATÓRIOS 
            If Not IsNumeric(txt_Vendedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If CDbl(txt_PrComissao.Text) <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrComissao, "O Percental de Comissão deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            ' Errors set earlier by the Validating handlers also block the save here, not only the
            ' two checks just made.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim Query As String
            With TbComissaoItens
                ' State 0 means closed. The table is then opened filtered on CD_ID = 0 so that
                ' AddNew has the column set to write into.
                If .State = 0 Then
                    Query = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE (CD_ID = 0)"
                    .Open(Query, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Query = String.Empty
                End If

                'Se Novo
                If Not IsNumeric(lbl_ID.Text) Then

                    ' A new commission item number comes from Busca_MaxItem on the calling form's
                    ' order. The filter is only by order, so numbering runs across all items of
                    ' that order.
                    .AddNew()

                    If frm_Chamou_Comissao = "frm_Pedidos_Itens" Then
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text)
                    End If

                    If frm_Chamou_Comissao = "frm_Pedidos_Rapido" Then
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO = " & frm_Pedidos_Rapido.lbl_Cod.Text)
                    End If

                    ' The creating user is set only on insert, while CD_USUARIOAT below is
                    ' overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                'Se Editar
                .Fields("CD_PEDIDO").Value = ed_Lancamento.Text
                ' These assignments run for both insert and edit, so every save rewrites all
                ' editable columns.
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_ITEM_PEDIDO").Value = lab_NrItem_Pedido.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)

                ' Blank or whitespace-only notes are stored as NULL rather than as an empty
                ' string.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If
                ' The update time comes from Busca_DataHora_Servidor instead of the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, lbl_ID takes the new identity so later saves take the edit path.
            ' Both branches then reload by item number, and that reload reopens the recordset and
            ' sets the idle state.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_PEDIDOS_ITENS_COMISSOES")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Carrega_Totais_Itens()

            ' When the global X_Novo_Registro_Item is set, the new-record shortcut is sent so a
            ' blank entry follows each save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On failure, any pending change on the current row is discarded so the shared
            ' recordset is not left mid-edit for the next save.
            If TbComissaoItens.State = 1 AndAlso Not TbComissaoItens.BOF AndAlso Not TbComissaoItens.EOF Then TbComissaoItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Localizar()
        Try
            ' A zero code means nothing was requested, for example after a reload has already
            ' consumed the value.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Query As String = ""

            With TbComissaoItens
                ' Closes the recordset so it can be reopened with the new filter on order, order
                ' item and commission item.
                If .State = 1 Then .Close()

                If frm_Chamou_Comissao = "frm_Pedidos_Itens" Then
                    Query = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text & ") AND (CD_ITEM_PEDIDO = " & lab_NrItem_Pedido.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                End If
                If frm_Chamou_Comissao = "frm_Pedidos_Rapido" Then
                    Query = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & frm_Pedidos_Rapido.lbl_Cod.Text & ") AND (CD_ITEM_PEDIDO = " & lab_NrItem_Pedido.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                End If

                .Open(Query, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Clears the global code so a later Shown or Cancelar does not search for the same
                ' item again.
                Codigo_Pesquisado = 0
                Query = String.Empty

                ' No match leaves the form idle with the fields as Type_Cast left them.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each value is copied only when it has the expected type or is not NULL, so NULL
                ' columns leave the control unchanged.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value

                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("PR_COMISSAO").Value) Then txt_PrComissao.Text = .Fields("PR_COMISSAO").Value

                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Pesquisa Tabela Auxiliar
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' Login and vendor names come from the view's joined columns, not from the
                ' commission table.
                If Not IsDBNull(TbComissaoItens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbComissaoItens.Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value

            End With

            ' Header, count and grid are refreshed, and the idle state also takes the screen
            ' snapshot for change tracking.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is a user request: it requires Novo to be enabled and offers to save while
            ' a new or edited entry is still open (Editar disabled).
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Comando 2, used after a delete, closes the shared recordset so the next save opens
            ' the table for AddNew.
            If Comando = 2 Then If TbComissaoItens.State = 1 Then TbComissaoItens.Close()

            Call Type_Cast(Me)
            Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the order and item details from the calling form's controls. Only the two recognised
    ''' caller names fill anything, so before Shown sets the caller this does nothing.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            If frm_Chamou_Comissao = "frm_Pedidos_Itens" Then
                ed_Lancamento.Text = frm_Pedidos.lbl_Cod.Text
                lab_Cliente.Text = frm_Pedidos.lbl_Cliente.Text
                ' CDate on the caller's emission date throws on non-date text, and then the
                ' product and item-number lines are not filled.
                ed_DtEmissao.Text = Format(CDate(frm_Pedidos.txt_DtEmissao.Text), "dd/MM/yyyy")
                ed_Usuario.Text = frm_Pedidos_Itens.lbl_Usuario.Text

                lab_Produto.Text = frm_Pedidos_Itens.txt_Produto.Text & " - " & frm_Pedidos_Itens.lbl_Produto.Text
                ' The order item number is padded to seven digits, for example 3 becomes
                ' "0000003". It is later inserted unquoted into SQL, where the leading zeros do
                ' not change its value.
                lab_NrItem_Pedido.Text = Format(CDbl(frm_Pedidos_Itens.ed_Item.Text), "0000000")
            End If
            If frm_Chamou_Comissao = "frm_Pedidos_Rapido" Then
                ed_Lancamento.Text = frm_Pedidos_Rapido.lbl_Cod.Text
                lab_Cliente.Text = frm_Pedidos_Rapido.lbl_Cliente.Text
                ed_DtEmissao.Text = Format(CDate(frm_Pedidos_Rapido.txt_DtEmissao.Text), "dd/MM/yyyy")
                ed_Usuario.Text = frm_Pedidos_Rapido.lbl_Usuario.Text

                lab_Produto.Text = frm_Pedidos_Rapido.txt_Produto.Text & " - " & frm_Pedidos_Rapido.lbl_Produto.Text
                lab_NrItem_Pedido.Text = Format(CDbl(frm_Pedidos_Rapido.ed_Item.Text), "0000000")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' An empty Source means the count was never opened. The order number is captured in
            ' the SQL at that moment, and later calls only requery that same SQL.
            If TbComissao_Total.Source = "" Then
                With TbComissao_Total
                    If .State = 1 Then .Close()
                    ' The PR_COMISSAO alias actually carries the row count for the whole order,
                    ' which is shown in ed_TotalQuantidade.
                    Dim Query As String = "SELECT ISNULL(COUNT(*),0) AS PR_COMISSAO FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & Val(ed_Lancamento.Text) & ")"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbComissao_Total, Query)
                    Query = String.Empty
                End With
            End If

            With TbComissao_Total
                .Requery()
                ed_TotalQuantidade.Text = .Fields("PR_COMISSAO").Value

            End With


            ' The grid reload and number formatting are chained here, so every count refresh also
            ' refreshes the list.
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric text is replaced with 0 before the Standard number format is applied, so
            ' Gravar and the Validating handler can call CDbl without failing.
            If Not IsNumeric(txt_PrComissao.Text) Then txt_PrComissao.Text = 0

            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0

            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DSet As New DataSet
            Dim BSource As New BindingSource
            Dim Comando As String
            Dim Mensagem As String

            ' Lists only the commissions of the current order item, ordered by item number, so
            ' grid rows follow CD_ITEM order.
            Comando = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & Val(ed_Lancamento.Text) & ") AND (CD_ITEM_PEDIDO = " & lab_NrItem_Pedido.Text & ") ORDER BY CD_ITEM"
            Mensagem = "Pesquisando Itens."

            st_Status.Text = "Aguarde... " & Mensagem
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Comando, DSet, "SEL_PEDIDOS_ITENS_COMISSOES")

            BSource.DataSource = DSet
            BSource.DataMember = DSet.Tables("SEL_PEDIDOS_ITENS_COMISSOES").TableName
            dgv_Detalhamento.DataSource = BSource

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' The grid selects row 0 by default, so only a positive remembered row needs to be
                ' moved; row 0 or a negative value keeps the default.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

            End If
            Call Loading_Fim(False)

            Mensagem = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reads every commission row of the order in CD_ITEM order and rewrites the item numbers as 1,
    ''' 2, 3 and so on. It is called after a delete.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tb1 As New ADODB.Recordset
            Dim Query As String = ""

            With Tb1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Query = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & Val(ed_Lancamento.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb1, Query)
                Query = String.Empty

                If .RecordCount > 0 Then
                    Dim NI As Integer = 1
                    .MoveFirst()

                    Do While Not .EOF
                        ' Example: with items 1, 2 and 3, deleting 2 leaves rows 1 and 3. The loop
                        ' sets 1 to 1 and then 3 to 2. The read order comes from the client-side
                        ' recordset, so the updates do not change the rows being walked.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_COMISSOES SET " &
                                                  "CD_ITEM = " & NI & " " &
                                                  "WHERE (CD_PEDIDO = " & Val(ed_Lancamento.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        NI += 1
                        .MoveNext()
                    Loop
                End If

                .Close()
                Tb1 = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Aligns the first four grid header cells, then turns off column auto-generation. Shown calls
    ''' this before the first data bind.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns.Item(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset that is open (State 1) and releases it before Libera_Form.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Comissao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbComissaoItens
                If .State = 1 Then .Close()
            End With
            TbComissaoItens = Nothing

            With TbComissao_Total
                If .State = 1 Then .Close()
            End With
            TbComissao_Total = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each action shortcut key comes from a global code and fires only without Shift. The toolbar
    ''' buttons send these same keys, so clicks and keys share one path.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Comissao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Vendedor.Enabled Then txt_Vendedor.Focus()
                Novo(0)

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
                If txt_Vendedor.Enabled Then txt_Vendedor.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_PEDIDOS_ITENS_COMISSOES", "SEL_PEDIDOS_ITENS_COMISSOES")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Pedidos_Itens_Comissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Pedidos_Itens_Comissao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When opened from a register link with a code, the form jumps straight to that
            ' record. Otherwise it takes the caller's name and builds the header, count and grid.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
            Else
                frm_Chamou_Comissao = frm_Chamou
                ' Clears the global so the next form opened does not inherit this caller name.
                frm_Chamou = String.Empty
                Alinha_Header()
                Call Carrega_Dados_Cabecalho()
                Call Carrega_Totais_Itens()
                Me.WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Pedidos_Itens_Comissao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded first because Novo(0) below reaches Controla_Botoes, which
            ' reads TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Client-side cursors give the RecordCount values that Localizar and the count logic
            ' test.
            With TbComissaoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbComissao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Runs before Shown sets frm_Chamou_Comissao, so the header stays empty until Shown
            ' fills it.
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Pedidos_Itens_Comissao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with edit permission are asked to save or are blocked on close; others
            ' close freely.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' Fecha Registro Anterior caso tenha sido alterado
                If btn_Editar.Enabled = False Then
                    ' A disabled Editar means a new or edited entry is open, so the user chooses
                    ' to save, discard or stay.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, discarding also disposes the form
                            ' here.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose() ' Libera a Memória Alocada Durante Execucao do Sistema
                            End If

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' The close is also cancelled while the shared ErrorProvider still shows an error
                ' on this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla gives the key name for the Novo code, and SendKeys feeds it
            ' back into KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' Cd_Ajuda has no branch in KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_PrComissao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.GotFocus
        Call ComFocus(Me, txt_PrComissao, "Informa o Percentual de Comissão.", 0)
    End Sub
    Private Sub txt_PrComissao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.LostFocus
        Call SemFocus(Me, txt_PrComissao, 1)
    End Sub
    Private Sub txt_PrComissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        ' Filtra Caracteres não Numéricos
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrComissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            'somente se existir mudanças
            If txt_PrComissao.Text = txt_DescCampo Then Exit Sub

            ' A positive value clears the error icon. Zero or a negative value leaves any existing
            ' error, and Gravar sets it on save.
            If CDbl(txt_PrComissao.Text) > 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrComissao, "", ErrorIconAlignment.MiddleLeft)

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Takes the commission item number from the CD_ITEM cell and remembers the row so the
            ' reload can reselect it.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub
    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Numeros maps each typed character code, so the vendor code box keeps only what it
        ' accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' An empty code is flagged without cancelling, so focus can still leave the field.
            If txt_Vendedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            'somente se existir mudanças
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Tb1 As New ADODB.Recordset
                Dim Query As String
                With Tb1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code must belong to an entity flagged X_VENDEDOR = 1, further narrowed
                    ' by the filial filter that Get_Filtro_Entidade_Filial appends.
                    Query = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb1, Query)
                    Query = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a valid vendor is entered.
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Tb1 = Nothing
                End With
            Else
                ' Non-numeric text clears the vendor name and sets the required-field error, but
                ' focus may still leave.
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            ' frm_Nome tells the search form which form asked for the vendor.
            frm_Nome = Me.Name
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades,
                                  "frm_Vendedor",
                                  False,
                                  False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        ' Opens the vendor register modally with the current code. After it closes, the vendor
        ' name is refreshed by running the Validating handler with a new CancelEventArgs whose
        ' Cancel result is not used.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = CStr(Me.Name)
        If IsNumeric(txt_Vendedor.Text) Then Codigo_Pesquisado = txt_Vendedor.Text

        Call CentraMDIFilho_Modal(frm_Vendedor)
        If IsNumeric(txt_Vendedor.Text) Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            Call txt_Vendedor_Validating(Me, e1)
            txt_Vendedor.Focus()
        End If
    End Sub

    Private Sub btn_Atualiza_Comissao_Vendedor_Atual_Click(sender As Object, e As EventArgs) Handles btn_Atualiza_Comissao_Vendedor_Atual.Click
        Try
            ' Updates every commission row of this vendor across the whole order, not only the
            ' item shown in the grid.
            If Not IsNumeric(txt_Vendedor.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Comissão do Vendedor."
            Application.DoEvents()

            Dim Percentual = InputBox("Digite o Percentual : ", "% Comissão")

            If Not IsNumeric(Percentual) Then
                MsgBox("Percentual de Comissão Inválido! Operação não Realizada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If frm_Chamou_Comissao = "frm_Pedidos_Itens" Then
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_COMISSOES " &
                                          "SET PR_COMISSAO = " & Replace(CDbl(Percentual), ",", ".") & " " &
                                          "WHERE (CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text & ") AND (CD_VENDEDOR = " & txt_Vendedor.Text & ")")
            End If

            If frm_Chamou_Comissao = "frm_Pedidos_Rapido" Then
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_COMISSOES " &
                                          "SET PR_COMISSAO = " & Replace(CDbl(Percentual), ",", ".") & " " &
                                          "WHERE (CD_PEDIDO = " & frm_Pedidos_Rapido.lbl_Cod.Text & ") AND (CD_VENDEDOR = " & txt_Vendedor.Text & ")")
            End If

            MsgBox("COMISSÕES ATUALIZADAS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Only the grid is reloaded, so txt_PrComissao keeps the value shown before the
            ' update.
            Call Carrega_Grid_Itens()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only for a saved record, because it needs the id in lbl_ID.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False)
        End If
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter without Ctrl in the notes box offers to save the item, while Ctrl+Enter skips the
        ' prompt; Gravar still checks that Salvar is enabled.
        If e.Modifiers <> Keys.Control AndAlso e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub
End Class
