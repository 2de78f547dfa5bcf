''' <summary>
''' Edits the purchase-order number and order item number of one invoice item row in
''' TBL_NOTAS_FATURAMENTO_ITENS. On load it reads the user's permissions into TbPermissoes and
''' copies the header from frm_Notas_Faturamento_Itens. It then reads the row through the
''' SEL_NOTAS_FATURAMENTO_ITENS view into Tb_DadosAdicionais, and the form opens in edit mode when
''' editing is allowed. Toolbar buttons do not call actions directly: they send their configured
''' shortcut key, and the KeyDown handler dispatches it to Gravar, Alterar, Cancelar and the other
''' actions. The shared Codigo_Pesquisado must be set before every Localizar call, which resets it
''' to 0. Change logging compares screen snapshots held in Vetor_Dados_Anterior and
''' Vetor_Dados_Atual.
''' </summary>
Public Class frm_Notas_Faturamento_Itens_Dados_Adicionais

    ''' <summary>
    ''' Shared by Localizar and Gravar. Load gives it the connection and a client cursor, and Gravar
    ''' only opens it itself when it is closed, so a save normally writes through the recordset
    ''' Localizar opened on the view.
    ''' </summary>
    Dim Tb_DadosAdicionais As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load and read afterwards by Controla_Botoes and
    ''' FormClosing through its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    Dim myDA As System.Data.SqlClient.SqlDataAdapter
    Dim myDataSet As System.Data.DataSet
    Dim Nr_Umidade As String
    ''' <summary>
    ''' When greater than zero, Controla_Botoes(1) copies it and Desc_Entidade into the header
    ''' labels.
    ''' </summary>
    Dim Cod_Entidade As Int64
    Dim Desc_Entidade As String
    ''' <summary>
    ''' Screen snapshots for the change log. A one-element array counts as "no baseline", and
    ''' Controla_Botoes(4) writes a log only when the previous snapshot has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "Funcoes"

#Region "Procedimentos Padroes"

    ''' <summary>
    ''' Queries the permission view for this form's name and the current user into TbPermissoes.
    ''' When the user can neither include, delete nor alter, it appends a read-only suffix to the
    ''' caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            '================== REGRAS DE PERMISSÕES DE USUÁRIO ==================
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                ' JANELAS SOMENTE LEITURAS PARA CONSULTAS 
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
                                              "(CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                ' A user with all three flags False is treated as read-only.
                If (.Fields("X_INCLUIR").Value = False And _
                    .Fields("X_EXCLUIR").Value = False And _
                    .Fields("X_ALTERAR").Value = False) Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Assigns toolbar icons from the main form's shared image list by fixed index. An index out of
    ''' range raises inside the Try, so the remaining assignments are skipped and the error goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button states for mode 1 (new), 3 (edit) or 4 (after save). The read-only
    ''' check comes first and overrides any mode, and a Comando outside these three only updates the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            '1 - Novo Registro
            '3 - Alterar Registro
            '4 - Salvar alterações

            '================== REGRAS DE PERMISSÕES DE USUÁRIO ==================
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            '================== REGRAS DE PERMISSÕES DE USUÁRIO ==================
            If ((TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False)) Then

                ' Mode 2 of Habilita_Campo is the one this form uses for locked states, and mode 1
                ' is used where saving is allowed.
                Habilita_Campo(2, Me)
                '----- SOMENTE LEITURA -----
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1
                        '====== INICIALIZA ROTINA DE CONTROLE DE LOG's ======
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resets both snapshots to one element so the next Controla_Botoes(4)
                        ' skips logging. For example, after a new record Vetor_Dados_Anterior has
                        ' Length 1, so mode 4 only stores the baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        '=== FIM  ====

                        '----- BARRA DE BOTÕES -----
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Header labels are overwritten only when an entity code was set;
                        ' otherwise they keep what Carrega_Dados_Cabecalho copied.
                        If (Cod_Entidade > 0) Then
                            lbl_Cod.Text = Cod_Entidade
                            lbl_Produto.Text = Desc_Entidade
                        End If

                        Call frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR nothing changes here, so the buttons keep their previous
                    ' state.
                    Case 3
                        '----- BARRA DE BOTÕES -----
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Runs after a successful save: fields are locked, Novo and Editar follow the
                    ' user's permissions, and Salvar, Excluir and Cancelar are disabled.
                    Case 4
                        Habilita_Campo(2, Me)
                        '----- BARRA DE BOTÕES -----
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        Call frm_Principal.ErrorProvider.Clear()

                        '====== CONTROLE DE LOG's ======
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        'Salvando Log's de Alterações...
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        'Guarda os Dados Originais para Comparação e Controle de LOG's...
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        '=== FIM  ====
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is the user path, which first offers to save pending edits. Comando 2 is used
    ''' after Excluir and closes the recordset. Both then run Type_Cast and switch to new-record
    ''' mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If (Comando = 0) Then
                If Not (btn_Novo.Enabled) Then Exit Sub

                ' A disabled Editar button means an edit or new record is in progress, because
                ' modes 1 and 3 of Controla_Botoes disable it.
                If (btn_Editar.Enabled = False) Then
                    If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                        Call Gravar(0)
                        ' A successful Gravar ends with Controla_Botoes(4), which disables Salvar.
                        ' If Salvar is still enabled, the save stopped early, so the new record is
                        ' not started.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If (Comando = 2) Then
                ' With the recordset closed, the next Gravar reopens it directly on
                ' TBL_NOTAS_FATURAMENTO_ITENS instead of the view.
                If (Tb_DadosAdicionais.State = ADODB.ObjectStateEnum.adStateOpen) Then Call Tb_DadosAdicionais.Close()
            End If


            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()

        Try
            ' Editar is enabled only when Controla_Botoes allowed it, so this guard also enforces
            ' the X_ALTERAR permission for keyboard use.
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            If (txt_Cod_Item_OC.Enabled = True) Then txt_Cod_Item_OC.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()

        Try
            ' A numeric ID reloads the row from the database, discarding unsaved edits; otherwise
            ' the form goes back to a blank new-record state.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Does not delete the item row: it clears DS_PEDIDO_COMPRA_NFE and NR_ITEM_ORDEM_COMPRA to
    ''' NULL with a parameterized UPDATE keyed by lbl_ID. The guard checks lbl_Cod, so a non-numeric
    ''' lbl_ID makes CLng throw and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub Excluir()

        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If (MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Produto.Text & "?",
                           MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No) Then
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    Executar_Consulta("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_PEDIDO_COMPRA_NFE = NULL, NR_ITEM_ORDEM_COMPRA = NULL WHERE CD_ID = ?", CLng(lbl_ID.Text))
                End If
            Else
                If (MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No) Then
                    Exit Sub
                End If
            End If

            ' Closes the recordset and switches to new-record mode, leaving the cleared row off
            ' screen.
            Call Novo(2)
            If (txt_NroPedidoCompra.Enabled = True) Then txt_NroPedidoCompra.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the two fields, the updating user and the server timestamp to the row in lbl_ID,
    ''' reloads it, logs the change and closes the form. The Comando value is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            If Not btn_Salvar.Enabled Then Exit Sub
            ' The queued TAB is processed by the DoEvents below and moves focus out of the field
            ' being typed in. Its LostFocus handling therefore runs before values are read.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Not IsNumeric(lbl_ID.Text) Then
                MsgBox("Serviço não Localizado!", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)
            '============ PREPARANDO PARA GRAVAÇÃO ============
            With Tb_DadosAdicionais
                Dim SQL As String = ""

                ' Usually already open on the view from Localizar; it is closed only after
                ' Excluir, and then it is opened on the table with pessimistic locking.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_ID = " & lbl_ID.Text & ")"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' With zero rows nothing is written. The following Localizar then finds nothing,
                ' shows its message and closes the form.
                If .RecordCount > 0 Then
                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                    '-------------------------------------------------------------------
                    .Fields("DS_PEDIDO_COMPRA_NFE").Value = txt_NroPedidoCompra.Text
                    ' An empty or non-numeric item number is stored as NULL: "12" is saved as 12,
                    ' and "" as NULL.
                    If (IsNumeric(txt_Cod_Item_OC.Text)) Then
                        .Fields("NR_ITEM_ORDEM_COMPRA").Value = txt_Cod_Item_OC.Text
                    Else
                        .Fields("NR_ITEM_ORDEM_COMPRA").Value = DBNull.Value
                    End If
                    '-------------------------------------------------------------------
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)
                    .Update()
                End If
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            '============ FIM ============

            '============ RETORNA INFORMAÇÕES ============
            Codigo_Pesquisado = lbl_ID.Text
            ' The reload refreshes the dates and logins. Localizar ends with Controla_Botoes(3),
            ' so mode 4 is applied after it.
            Call Localizar()
            '============ FIM ============
            frm_Principal.st_Status.Text = "Pronto."
            ' Locks the fields and writes the change log against the snapshot taken in Load.
            Call Controla_Botoes(4)

            ' Mode 4 has just set Editar to the X_ALTERAR value, so FormClosing finds it enabled
            ' and does not ask to save again.
            Me.Close()
        Catch ex As Exception
            ' State 1 is adStateOpen. When the recordset is positioned on a record, pending field
            ' changes are discarded so it is not left in edit mode.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row whose CD_ID is in Codigo_Pesquisado from the view and fills the fields, dates
    ''' and logins. If no row is found, the form closes.
    ''' </summary>
    Private Sub Localizar()

        Try
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)
            With Tb_DadosAdicionais
                If (.State = ADODB.ObjectStateEnum.adStateOpen) Then .Close()
                Dim SQL As String = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Resetting the key right after the query keeps a later Localizar from silently
                ' reusing a stale ID.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                If .RecordCount > 0 Then
                    '-------------------------------------------------------------------
                    If Not IsDBNull(.Fields("DS_PEDIDO_COMPRA_NFE").Value) Then txt_NroPedidoCompra.Text = .Fields("DS_PEDIDO_COMPRA_NFE").Value
                    ' NULL is shown as an empty string, which Gravar turns back into NULL on save.
                    txt_Cod_Item_OC.Text = If(Not IsDBNull(.Fields("NR_ITEM_ORDEM_COMPRA").Value), .Fields("NR_ITEM_ORDEM_COMPRA").Value, "")
                    '-------------------------------------------------------------------
                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    '====== CONTROLE DE LOG's ======
                    '-- SEM NECESSIDADE --
                Else
                    MsgBox("Nenhum Registro Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    ' Loading_Fim is called here because Exit Sub skips the call after the With
                    ' block.
                    Call Loading_Fim(False)
                    Me.Close()
                    Exit Sub
                End If

            End With

            Call Loading_Fim(False)

            ' Copies the header again from the item form, because Type_Cast ran at the start of
            ' this method.
            Call Carrega_Dados_Cabecalho()

            ' Puts the form directly into edit mode when the user has X_ALTERAR.
            Call Controla_Botoes(3)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the item ID, product code, item number and product description from the default
    ''' instance of frm_Notas_Faturamento_Itens. The copied lbl_ID is the key every query on this
    ''' form uses.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            lbl_ID.Text = frm_Notas_Faturamento_Itens.lbl_ID.Text
            lbl_Cod.Text = frm_Notas_Faturamento_Itens.txt_Produto.Text
            lbl_Item.Text = frm_Notas_Faturamento_Itens.ed_Item.Text
            lbl_Produto.Text = frm_Notas_Faturamento_Itens.lbl_Produto.Text
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#End Region


#Region "Defaults Form"

    Private Sub frm_Notas_Faturamento_Itens_Dados_Adicionais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Both recordsets are closed before being released, so the open pessimistic cursor is
            ' not left behind.
            If (Tb_DadosAdicionais.State = ADODB.ObjectStateEnum.adStateOpen) Then Tb_DadosAdicionais.Close()
            Tb_DadosAdicionais = Nothing
            If (TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen) Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Notas_Faturamento_Itens_Dados_Adicionais_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            ' The shortcut codes are shared with the toolbar buttons, which send these same keys.
            ' The enabled-button guards inside each action therefore apply to both clicks and
            ' keys.
            If (e.KeyCode = Cd_Salvar And e.Shift = 0) Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If (e.KeyCode = Cd_Editar And e.Shift = 0) Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Cancelar And e.Shift = 0) Then
                e.Handled = False
                If (txt_Cod_Item_OC.Enabled = True) Then txt_Cod_Item_OC.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Cancelar And e.Shift = 0) Then
                e.Handled = False
                If (txt_Cod_Item_OC.Enabled = True) Then txt_Cod_Item_OC.Focus()
                Call Cancelar()
                Exit Sub
            End If

            ' Passes the table and the view this form reads from to the shared table-information
            ' window.
            If (e.KeyCode = Cd_InfoTab And e.Shift = False) Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_ITENS", "SEL_NOTAS_FATURAMENTO_ITENS")
                Exit Sub
            End If

            If (e.KeyCode = Cd_Sair And e.Shift = False) Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Notas_Faturamento_Itens_Dados_Adicionais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Enter_Tab handles Enter presses at form level for every field.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ' ===================================================================================================
    '                                BARRA DE MENU PADRAO
    ' ===================================================================================================
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            ' Sends the key mapped to Cd_Editar, so the click takes the same path as the shortcut
            ' through KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            ' Routed through KeyDown to Gravar, whose btn_Salvar guard blocks saves the mode does
            ' not allow.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            ' Routed to Cancelar through the Cd_Cancelar branch of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            ' Routed to the Cd_InfoTab branch of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            ' Closing through the shortcut still passes through FormClosing and its unsaved-data
            ' prompt.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    '===================================================================================================
    '                                        LOAD FORM
    ' ===================================================================================================
    Private Sub frm_Notas_Faturamento_Itens_Dados_Adicionais_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The order matters: permissions must be loaded before anything calls Controla_Botoes, and
        ' the header must be copied before Localizar uses lbl_ID.
        Try
            '================== REGRAS DE PERMISSÕES DE USUÁRIO ==================
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            '================== FIM ==================

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Set once here. The Open calls in Localizar and Gravar omit the connection and rely
            ' on it, and the client cursor is what makes RecordCount usable there.
            With Tb_DadosAdicionais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Carrega_Dados_Cabecalho()
            '==== FAZ A LOCALIZAÇÃO DO CADASTROS ====
            Codigo_Pesquisado = lbl_ID.Text
            Localizar()
            'Guarda os Dados Originais para Comparação e Controle de LOG's...
            Vetor_Dados_Anterior = Carrega_Vetor_Dados_Tela(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Applies only to users with X_Alterar. When an edit is in progress it asks whether to save,
    ''' and it cancels the close if a field error remains.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Dados_Adicionais_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            '== BLOQUEIA FECHAMENTO DO FORM QUANDO OS DADOS ESTÃO SENDO DIGITADOS E NÃO SALVOS! ==
            If (TbPermissoes.Fields("X_Alterar").Value = True) Then

                ' Editar is disabled exactly while a new record or an edit is open, so only then
                ' is the user prompted.
                If (btn_Editar.Enabled = False) Then
                    ' Combining the AbortRetryIgnore and OkCancel flags gives the YesNoCancel
                    ' button set, which matches the three cases handled below.
                    Select Case MsgBox(Me.Text & " não salvo." & ChrW(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            Call frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly
                            ' instead of waiting for the normal close.
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                'Se existir algum erro de preenchimento, aborta o fechamento do formulário. 
                Call frm_Principal.ErrorProvider.Clear()
                ' The errors were cleared just above, so the close is cancelled only for errors
                ' Verifica_ErrorProvider reports now.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) 'Aborta Fechamento do furmulário
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '===================================================================================================
    '                                        SHOWN
    ' ===================================================================================================
    Private Sub frm_Notas_Faturamento_Itens_Dados_Adicionais_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Maximizing in Shown rather than Load applies it after the form is first displayed.
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub txt_Cod_Item_OC_GotFocus(sender As Object, e As EventArgs) Handles txt_Cod_Item_OC.GotFocus
        ' Shows the field hint through the shared focus helper; SemFocus undoes it on LostFocus.
        Call ComFocus(Me, txt_Cod_Item_OC, "Código do Item da Ordem de Compra.", 0)
    End Sub
    Private Sub txt_Cod_Item_OC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cod_Item_OC.KeyPress
        ' The typed character is replaced by what Numeros returns for its code. Gravar still
        ' checks the value with IsNumeric before storing it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Cod_Item_OC_LostFocus(sender As Object, e As EventArgs) Handles txt_Cod_Item_OC.LostFocus
        Call SemFocus(Me, txt_Cod_Item_OC, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History is offered only when a product code is loaded. frm_Nome tells the log search
        ' window which form's changes to list.
        If IsNumeric(lbl_Cod.Text) Then
            'Procedimento de Visualização e Comparação de LOG's
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
            'FIM
        End If
    End Sub

    Private Sub txt_NroPedidoCompra_GotFocus(sender As Object, e As EventArgs) Handles txt_NroPedidoCompra.GotFocus
        Call ComFocus(Me, txt_NroPedidoCompra, "Número do Pedido de Compra.", 0)
    End Sub
    Private Sub txt_NroPedidoCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NroPedidoCompra.KeyPress
        ' Each typed character is filtered through Letras before it reaches the purchase-order
        ' box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NroPedidoCompra_LostFocus(sender As Object, e As EventArgs) Handles txt_NroPedidoCompra.LostFocus
        Call SemFocus(Me, txt_NroPedidoCompra, 1)
    End Sub

End Class
