' Provides the screen where equipment items are added to, edited in and deleted from the contract
' currently open in frm_Contratos_Gestao; each item has an equipment code, value, hours and a
' note. All actions go through the form's KeyDown handler: the toolbar buttons only send the
' matching shortcut key, so every path passes the same permission and button-state guards. Saving
' writes through the shared item recordset, then reloads the row by item number, which refreshes
' the screen, resets the buttons and logs changes by comparing before/after screen snapshots. The
' global Codigo_Pesquisado hands the item number to Localizar, which consumes it and sets it back
' to 0. TbPermissoes must be loaded before any button logic runs, because most methods read its
' X_INCLUIR, X_EXCLUIR and X_ALTERAR flags.
Imports ADODB
Public Class frm_Contratos_Gestao_Equipamentos

    ''' <summary>
    ''' Used both to read the selected item (from the SEL_ view in Localizar) and to write it (in
    ''' Gravar). Load sets its connection and client cursor. While a row is open, Gravar edits that
    ''' row in place; when it is closed, Gravar opens an empty set and adds a new row.
    ''' </summary>
    Dim TbOrdem_ServicoItens As New ADODB.Recordset
    ''' <summary>
    ''' Opened once, on the first call to Carrega_Totais_Itens, with the item numbers of the
    ''' contract; later calls only Requery it. Its Source stays empty until that first open.
    ''' </summary>
    Dim TbOrdem_Servico_Total As New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario and then only read. Its three X_ flags decide
    ''' read-only mode, button states, the save prompt before printing and the save prompt on
    ''' closing.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Index of the grid row last double-clicked; Carrega_Grid_Itens reselects it after rebinding
    ''' and Excluir steps it back by one.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' Snapshots of the screen values from Carrega_Vetor_Dados_Tela. A single-element array is the
    ''' "no baseline yet" state set when a new record starts, so the first snapshot after it is
    ''' stored without being logged.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens this form's permission row for the logged user from the permissions view and marks the
    ''' window title as read-only when include, delete and alter are all off. The recordset gets its
    ''' connection and client-side cursor before opening. If no row matches, reading Fields at EOF
    ''' raises an ADO error that ends in Trata_Erros, and the title is left as it was.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            '-----------------------------------------------------------------------------------------
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Consulta_Sql As String = _
            "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
            "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
            "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Consulta_Sql)
            Consulta_Sql = String.Empty
            ' The three flags are checked together: any one of them being True is enough to keep
            ' the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
            '-----------------------------------------------------------------------------------------
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Takes every toolbar icon from the main form's shared ImageList by fixed index, so these
    ''' indexes must follow that list's order. An index past the end raises an error, and every
    ''' button after it keeps no image.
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
            btn_Serie.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field editability and button states for a mode: 1 for a new record, 3 for editing and 4
    ''' after saving, cancelling or locating. Habilita_Campo is called with 1 where saving is
    ''' allowed and with 2 where it is not. Read-only users are handled first and ignore Comando
    ''' entirely. Any other Comando value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Read-only mode applies when none of the three flags is set. This branch never
            ' touches the snapshot arrays, so no change history is written for such users.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled for an unsaved record as well; in that state
                            ' Excluir acts as "cancel registration" and asks "Cancelar Cadastro?"
                            ' instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resets both snapshots to single-element arrays. The next
                        ' Controla_Botoes(4), reached after the record is saved and reloaded, then
                        ' sees no baseline and only stores the first snapshot without logging it.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Equipamento.Enabled Then
                            txt_Equipamento.Focus()
                        End If
                        lbl_Equipamento.Text = ""
                        ' Formata_Campos fills the empty value and hours fields with zero, and
                        ' Carrega_Dados_Cabecalho copies the contract and entity from the parent
                        ' form, so a new record starts with both.
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR nothing changes here, so the buttons keep whatever state
                    ' the previous mode left.
                    Case 3 'Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' After any save, cancel or locate, the fields are locked again and Novo and
                    ' Editar follow the user's permissions; Salvar, Excluir and Cancelar are
                    ' always off in this mode.
                    Case 4 '(Gravar / Cancelar / Localizar)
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

                        ' Change logging: the snapshot taken now is compared with the previous
                        ' one. For example, an item is located (no baseline, snapshot A stored),
                        ' then edited and saved; Gravar reloads it, this runs again, snapshot B is
                        ' taken and Grava_Vetor_Dados_Tela records the A→B differences under the
                        ' row's lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Length greater than 1 separates a real snapshot from the single-element
                        ' placeholder set in mode 1.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_CONTRATOS_GESTAO_EQUIPAMENTOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the contract's report. An unsaved record is saved first, and printing stops if the
    ''' save did not produce an ID (for example when validation failed). For a saved record that is
    ''' being edited, the user is offered a save first. The report is then filtered by the contract
    ''' number.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' btn_Editar is disabled while a record is being created or edited (modes 1 and 3), so
            ' it serves as the "unsaved changes" flag here and in Novo and FormClosing.
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            '****************************************
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO.CD_CONTRATO} = " & Val(ed_Contrato.Text)

            Call Centra_Relatorio("rel_NotaFiscal_Entrada.lay", "DADOS DA NOTA FISCAL DE ENTRADA.", "Relatório de Nota Fiscal de Entrada")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Switches to edit mode only when Editar is enabled; the shortcut key reaches this method even
    ''' when the button is off, so this check enforces the permission.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)
                If txt_Equipamento.Enabled Then
                    txt_Equipamento.Focus()
                End If
                st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is reloaded from the database by its item number, which discards unsaved
    ''' edits. An unsaved record is cleared and the form goes back to new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                ' Codigo_Pesquisado must be set immediately before Localizar, which reads it and
                ' then resets it to 0.
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only when Excluir is enabled. For a saved item it confirms (the default answer is No),
    ''' deletes the row by contract and item number, then renumbers the remaining items. For an
    ''' unsaved item it only confirms the cancel. Both paths then refresh the grid and start a new
    ''' record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = True Then
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                If IsNumeric(lbl_ID.Text) = True Then
                    If MsgBox("Confirma Exclusão do Item de Entrada : " & lbl_Equipamento.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                    Call Loading_Inicia(False)
                    Call Deleta_Dados("TBL_CONTRATOS_GESTAO_EQUIPAMENTOS", "(CD_CONTRATO = " & Val(ed_Contrato.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                    ' Moves the grid selection to the row before the deleted one. For example,
                    ' deleting the row at index 2 of 4 leaves Linha_Atual at 1; values of 0 or
                    ' below leave the grid's default selection, since Carrega_Grid_Itens only
                    ' reselects when the value is above 0.
                    Linha_Atual -= 1
                    Call Atualiza_Item()
                Else
                    If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                End If

                Call Carrega_Totais_Itens()
                ' Novo(2) also closes the item recordset, so the next save opens a fresh empty set
                ' instead of writing over the row that was deleted.
                Call Novo(2)
                If txt_Equipamento.Enabled Then
                    txt_Equipamento.Focus()
                End If
                st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the item. Returns without doing anything unless Salvar is enabled. A row
    ''' without a numeric lbl_ID is added as a new row; otherwise the row already open in
    ''' TbOrdem_ServicoItens is updated. Afterwards it reloads the item, refreshes the grid and can
    ''' start another new entry.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = True Then

                ' Queues a Tab so focus leaves the current field; the DoEvents calls below let the
                ' queued key be processed before the validation check.
                SendKeys.Send("{TAB}")

                ' Puts zero into blank numeric fields, so the CDbl calls further down always get a
                ' number.
                Call Formata_Campos()
                frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                Application.DoEvents()
                '--------------------------------------------------------------------------------------
                If IsNumeric(txt_Equipamento.Text) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Código do Equipamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                ' Runs before the ErrorProvider check, so any mark it places on the equipment
                ' field also blocks the save.
                Call Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Equipamento, "CD_EQUIPAMENTO", dgv_Detalhamento)

                ' Any control that still carries an error mark stops the save; focus moves to the
                ' first marked field.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If
                '--------------------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()
                '--------------------------------------------------------------------------------------
                Call Loading_Inicia(False)

                Dim Consulta_Sql As String = ""
                With TbOrdem_ServicoItens
                    ' State 0 means closed. The CD_CONTRATO = 0 filter returns an empty but
                    ' updatable recordset, opened with pessimistic locks only so that AddNew has
                    ' somewhere to add the row.
                    If .State = 0 Then
                        Consulta_Sql = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_EQUIPAMENTOS WHERE (CD_CONTRATO = 0)"
                        .Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Consulta_Sql = String.Empty
                    End If
                    ' No numeric ID means a new row. Creator and item number are set only here, so
                    ' later updates keep them.
                    If IsNumeric(lbl_ID.Text) = False Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        'Calcula o Item
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_CONTRATOS_GESTAO_EQUIPAMENTOS", "CD_CONTRATO = " & Val(frm_Contratos_Gestao.lbl_Cod.Text))
                    End If

                    .Fields("CD_CONTRATO").Value = ed_Contrato.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    .Fields("CD_EQUIPAMENTO").Value = txt_Equipamento.Text
                    .Fields("DS_EQUIPAMENTO").Value = lbl_Equipamento.Text

                    ' The text is already formatted with thousands separators by Formata_Campos;
                    ' CDbl reads it back using the current culture.
                    .Fields("VL_EQUIPAMENTO").Value = CDbl(txt_VlEquipamento.Text)

                    If Not IsNumeric(txt_Horas.Text) Then
                        .Fields("NR_HORAS").Value = 0
                    Else
                        ' CDbl gives a Double, and Replace turns it back into text in the current
                        ' culture, then swaps the comma for a dot. For example, in a culture with
                        ' a decimal comma, "1.234,50" gives 1234.5, then "1234,5", then "1234.5".
                        .Fields("NR_HORAS").Value = Replace(CDbl(txt_Horas.Text), ",", ".")
                    End If

                    ' A blank or whitespace-only note is stored as NULL instead of as an empty
                    ' string.
                    If Trim(txt_OBS.Text) <> "" Then
                        .Fields("DS_OBS").Value = txt_OBS.Text
                    Else
                        .Fields("DS_OBS").Value = DBNull.Value
                    End If

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    ' Commits the row; if it fails, the Catch block cancels the pending edit.
                    .Update()
                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' Both branches reload the item by its number, so the screen shows the database
                ' values (including the login names that come only from the view) and
                ' Controla_Botoes(4) runs the change log. New rows first read their identity into
                ' lbl_ID.
                If IsNumeric(lbl_ID.Text) = False Then
                    '-----------------------------------------------------------------------------------
                    'Caso seja Cadastro o Sistema Vai Buscar o Último ID Criado Para Poder Atualizar
                    'o Label de Código (ID) e Posteriormente Verificar se Existem ID's Duplicados.
                    '-----------------------------------------------------------------------------------
                    lbl_ID.Text = Busca_Identity("TBL_CONTRATOS_GESTAO_EQUIPAMENTOS")
                    Codigo_Pesquisado = ed_Item.Text
                    Call Localizar()
                Else
                    Codigo_Pesquisado = ed_Item.Text
                    Call Localizar()
                End If

                st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
                Application.DoEvents()
                Call Carrega_Totais_Itens()

                '--------------------------------------------------------------------------------------
                If X_Novo_Registro_Item Then
                    SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}") 'Ativa Novo Registro
                End If
                st_Status.Text = "Pronto."
                '-----------------------------------------------------------------------------------
            End If
        Catch Ex As Exception
            ' Cancels a half-filled AddNew or edit when the recordset is open and on a row, so the
            ' failed values are not carried into the next Update.
            With TbOrdem_ServicoItens
                If .State = 1 AndAlso Not .BOF AndAlso Not .EOF Then .CancelUpdate()
            End With
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one item of the parent contract by item number. Does nothing when Codigo_Pesquisado is
    ''' 0. The form is cleared first, so a field whose database value is null, non-numeric or not a
    ''' date keeps its cleared value. When no row matches, the form stays cleared in mode 4.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado <> 0 Then
                Call Type_Cast(Me)
                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                Application.DoEvents()
                Call Loading_Inicia(False)
                Dim Consulta_Sql As String
                With TbOrdem_ServicoItens
                    If .State = 1 Then
                        .Close()
                    End If
                    Consulta_Sql = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_EQUIPAMENTOS " & _
                                   "WHERE (CD_CONTRATO = " & Val(frm_Contratos_Gestao.lbl_Cod.Text) & ") AND (CD_ITEM = " & Val(Codigo_Pesquisado) & ")"
                    ' The recordset is left open on this row, so a later Gravar updates it in
                    ' place.
                    .Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    ' Reset straight after use, so a stale number cannot trigger another load
                    ' later.
                    Codigo_Pesquisado = 0
                    Consulta_Sql = String.Empty

                    ' With the client-side cursor set in Load, RecordCount is the real row count,
                    ' so 0 reliably means "not found".
                    If .RecordCount <= 0 Then
                        Call Controla_Botoes(4)
                        ' On this path the loading indicator is closed here; on the normal path
                        ' Carrega_Grid_Itens, reached through Carrega_Totais_Itens, closes it.
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    If IsNumeric(.Fields("CD_ID").Value) Then
                        lbl_ID.Text = .Fields("CD_ID").Value
                    End If
                    If IsNumeric(.Fields("CD_ITEM").Value) Then
                        ed_Item.Text = .Fields("CD_ITEM").Value
                    End If

                    If IsNumeric(.Fields("CD_EQUIPAMENTO").Value) Then
                        txt_Equipamento.Text = .Fields("CD_EQUIPAMENTO").Value
                    End If

                    If IsNumeric(.Fields("VL_EQUIPAMENTO").Value) Then
                        txt_VlEquipamento.Text = .Fields("VL_EQUIPAMENTO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        txt_OBS.Text = .Fields("DS_OBS").Value
                    End If

                    If IsNumeric(.Fields("NR_HORAS").Value) Then
                        txt_Horas.Text = .Fields("NR_HORAS").Value
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If
                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If
                    If Not IsDBNull(.Fields("DS_EQUIPAMENTO").Value) Then
                        lbl_Equipamento.Text = .Fields("DS_EQUIPAMENTO").Value
                    End If
                End With
                Call Carrega_Dados_Cabecalho()
                Call Carrega_Totais_Itens()
                Call Controla_Botoes(4)
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new record. Comando 0 is a user request: it is ignored when Novo is disabled, and
    ''' when a record is being edited the user is offered a save. If that save fails (Salvar is
    ''' still enabled), the current record stays on screen. Comando 2, sent by Excluir, also closes
    ''' the item recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                With TbOrdem_ServicoItens
                    If .State = 1 Then
                        .Close()
                    End If
                End With
            End If

            ' Clears the fields, puts zeros back into the numeric fields, then applies the
            ' new-record button state (which resets the snapshots and reloads the header).
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the contract code and entity from the parent contract form; that form must be open on
    ''' a contract, or the item is tied to whatever its fields hold.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Contrato.Text = frm_Contratos_Gestao.lbl_Cod.Text
            ed_Entidade.Text = frm_Contratos_Gestao.txt_Entidade.Text
            lbl_Entidade.Text = frm_Contratos_Gestao.txt_Entidade.Text
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the item-number recordset for the current contract on the first call only; later calls
    ''' just Requery, so the filter remains the contract used on that first call. Then it rebinds
    ''' the grid and reformats the fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()
            If TbOrdem_Servico_Total.Source = "" Then
                Dim Consulta_Sql As String
                With TbOrdem_Servico_Total
                    If .State = 1 Then
                        .Close()
                    End If
                    Consulta_Sql = "SELECT  CD_ITEM FROM DBO.TBL_CONTRATOS_GESTAO_EQUIPAMENTOS WHERE (CD_CONTRATO = " & Val(ed_Contrato.Text) & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdem_Servico_Total, Consulta_Sql)
                    Consulta_Sql = String.Empty
                End With
            End If
            TbOrdem_Servico_Total.Requery()

            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces non-numeric text with 0, then formats both fields with thousands separators and two
    ''' decimals in the current culture. For example, "1500" becomes "1.500,00" in a culture with a
    ''' decimal comma.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            '--------------------------------------------------------------------------------------
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            '--------------------------------------------------------------------------------------
            If IsNumeric(txt_VlEquipamento.Text) = False Then
                txt_VlEquipamento.Text = 0
            End If

            If IsNumeric(txt_Horas.Text) = False Then
                txt_Horas.Text = 0
            End If

            txt_VlEquipamento.Text = Format(CDbl(txt_VlEquipamento.Text), "#,##0.00")
            txt_Horas.Text = Format(CDbl(txt_Horas.Text), "#,##0.00")
            '--------------------------------------------------------------------------------------
            st_Status.Text = "Pronto."
            '--------------------------------------------------------------------------------------
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to a new DataSet with the contract's items ordered by item number, through
    ''' a BindingSource. When Linha_Atual is above 0, the default selection of the first row is
    ''' removed and that row is selected instead; Linha_Atual must be less than RowCount for this.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource

            '--------------------------------------------------------------------------------------
            'Consultando Itens Pesquisados
            Dim Consulta_Sql As String = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_EQUIPAMENTOS WHERE (CD_CONTRATO = " & Val(ed_Contrato.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Consulta_Sql, ds, "TBL_CONTRATOS_GESTAO_EQUIPAMENTOS")
            bs.DataSource = ds
            bs.DataMember = ds.Tables("TBL_CONTRATOS_GESTAO_EQUIPAMENTOS").TableName
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)
            Consulta_Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the contract's items to 1..n in their current order. Rows are walked in ascending
    ''' CD_ITEM, and each new number is never higher than the old one, so an update never lands on
    ''' an item number not yet visited. For example, items 1, 3, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbItens As New ADODB.Recordset
            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Consulta_Sql As String = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_EQUIPAMENTOS WHERE (CD_CONTRATO = " & Val(ed_Contrato.Text) & ") ORDER BY CD_ITEM"
            ' The client-side recordset keeps the item numbers as they were read, so the UPDATEs
            ' below do not change the list being walked.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, Consulta_Sql)
            Consulta_Sql = String.Empty
            If TbItens.RecordCount > 0 Then
                Dim X As Integer = 1
                TbItens.MoveFirst()
                Do While TbItens.EOF = False
                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CONTRATOS_GESTAO_EQUIPAMENTOS SET CD_ITEM = " & X & " WHERE (CD_CONTRATO = " & Val(ed_Contrato.Text) & ") AND (CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & ")")
                    '------------------------------------------------------------------------------
                    X = X + 1
                    TbItens.MoveNext()
                Loop
            End If
            TbItens.Close()
            TbItens = Nothing 'Libera Struct
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Centres the item and equipment header cells; the grid must already have columns named
    ''' CD_ITEM and CD_EQUIPAMENTO. Turning AutoGenerateColumns off afterwards keeps later rebinds
    ''' from adding columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'Cabeçalhos das Colunas
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_EQUIPAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#Region "Tratamento de Eventos"
    ''' <summary>
    ''' Closes each recordset that is still open (State 1) and releases it before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Equipamentos_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbOrdem_ServicoItens.State = 1 Then TbOrdem_ServicoItens.Close()
            TbOrdem_ServicoItens = Nothing

            If TbOrdem_Servico_Total.State = 1 Then TbOrdem_Servico_Total.Close()
            TbOrdem_Servico_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for the form's shortcut keys; the toolbar buttons send the same keys. A
    ''' key counts only when Shift is not held, and e.Handled stays False, so the key is not
    ''' consumed.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Equipamentos_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            'Chama Atalhos do Formulário
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Equipamento.Enabled Then txt_Equipamento.Focus()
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
                ' Focus moves to the equipment field before Cancelar, so the field being left runs
                ' its Validating first.
                If txt_Equipamento.Enabled Then txt_Equipamento.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO_EQUIPAMENTOS", "SEL_CONTRATOS_GESTAO_EQUIPAMENTOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press goes through Enter_Tab, which receives the form and the key event.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Equipamentos_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When the form is opened from the register screen with an item number, that item is loaded
    ''' and the method returns early, without maximizing. Otherwise it loads the header and grid for
    ''' the parent contract and maximizes.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Equipamentos_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Alinha_Header()
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters: permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' them, and both recordsets need their connection and client cursor before any open.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Equipamentos_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbOrdem_ServicoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbOrdem_Servico_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Carrega_Configuracoes_Filial()
            Call Novo(0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with alter permission are asked about unsaved work, and only while a record is
    ''' being created or edited. The answer defaults to Cancel. After Yes, the close is still
    ''' blocked if validation left error marks; No clears the marks so the close goes ahead, and
    ''' disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Equipamentos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Blocks closing while any field still has an error mark, for example after a save
                ' that failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the shortcut key instead of calling Novo, so the click goes through the same KeyDown
    ''' path and guards as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the double-clicked row's item and remembers its index, so the grid can reselect it
    ''' after the reload.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the branch's decimal places for quantity and unit value. When the branch has no row,
    ''' both become 2; a null column keeps the field's previous value (0 on first load).
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim TbFilial As New ADODB.Recordset
            With TbFilial
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Consulta_Sql As String = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO " & _
                                         "FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, Consulta_Sql)
            Consulta_Sql = String.Empty
            If TbFilial.RecordCount > 0 Then
                'Casas Decimais Quantidade
                If IsNumeric(TbFilial.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                    Numero_Casas_Decimais_Quantidade = TbFilial.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                End If

                'Casas Decimais Vlr Unitário
                If IsNumeric(TbFilial.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = TbFilial.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                End If
            Else
                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2

            End If
            TbFilial.Close()
            TbFilial = Nothing
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]")
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS)
    End Sub
    ''' <summary>
    ''' Enter asks to save the item unless Ctrl alone is held, so Ctrl+Enter can still be used
    ''' inside the note field.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                    Gravar(0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the change history only for a saved record; frm_Nome tells the search form which form
    ''' called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub
    Private Sub txt_Equipamento_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Equipamento.GotFocus
        Call ComFocus(Me, txt_Equipamento, "Código do Equipamento.")
    End Sub
    Private Sub txt_Equipamento_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Equipamento.LostFocus
        Call SemFocus(Me, txt_Equipamento)
    End Sub
    Private Sub txt_Equipamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        ' Each typed character goes through Numeros and is replaced by the code it returns.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Equipamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Equipamento.KeyDown
        Try
            ' The search key opens the same equipment search as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Equipamento_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the equipment code against the materials table. Text equal to txt_DescCampo skips
    ''' validation. An unknown code is marked and e.Cancel keeps focus in the field. A known code
    ''' clears the mark and sets the description, which Get_Equipamentos_Entidades then replaces
    ''' using the contract's entity. Non-numeric or empty text clears the description and the mark,
    ''' leaving the required-field check to Gravar.
    ''' </summary>
    Private Sub txt_Equipamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Equipamento.Validating
        Try
            If txt_Equipamento.Text = txt_DescCampo Then
                'PERMITE NAVEGAR HORIZONTALMENTE NO CONTROLE QUANDO CÓDIGO DE PESQUISA "... FOR ' ', NULL OU EQUAL ANTERIOR
                Exit Sub
            End If

            If IsNumeric(txt_Equipamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Equipamento."
                Application.DoEvents()
                Dim TbEntidades As New ADODB.Recordset
                With TbEntidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Consulta_Sql As String = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Val(txt_Equipamento.Text)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidades, Consulta_Sql)
                Consulta_Sql = String.Empty
                If TbEntidades.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Equipamento.Text = TbEntidades.Fields("DS_MATERIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", ErrorIconAlignment.MiddleLeft)
                    lbl_Equipamento.Text = Get_Equipamentos_Entidades(txt_Equipamento, lbl_Equipamento.Text, ed_Entidade.Text)
                End If
                TbEntidades.Close()
                TbEntidades = Nothing
            Else
                lbl_Equipamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Equipamento_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Equipamento.Click
        Try
            frm_Nome = Me.Name
            ' After the search returns, the description is rebuilt from whatever code is now in
            ' txt_Equipamento.
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")
            lbl_Equipamento.Text = Get_Equipamentos_Entidades(txt_Equipamento, lbl_Equipamento.Text, ed_Entidade.Text)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlUnitario_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlEquipamento.GotFocus
        Call ComFocus(Me, txt_VlEquipamento, "Valor Total.")
    End Sub
    Private Sub txt_VlUnitario_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_VlEquipamento.KeyPress
        ' Passes the typed character and the field's current text to NumerosD, and the character
        ' is replaced by what it returns.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlUnitario_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlEquipamento.LostFocus
        Call SemFocus(Me, txt_VlEquipamento)
    End Sub
    ''' <summary>
    ''' Clears the error mark only for a value above zero, so a zero value keeps any existing mark;
    ''' the field is then reformatted with two decimals.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlEquipamento.Validating
        Try
            If txt_VlEquipamento.Text = txt_DescCampo Then
                'PERMITE NAVEGAR HORIZONTALMENTE NO CONTROLE QUANDO CÓDIGO DE PESQUISA "... FOR ' ', NULL OU EQUAL ANTERIOR
                Exit Sub
            End If

            If CDbl(txt_VlEquipamento.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlEquipamento, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Horas_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Horas.GotFocus
        Call ComFocus(Me, txt_Horas, "Horas.")
    End Sub
    Private Sub txt_Horas_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Horas.LostFocus
        Call SemFocus(Me, txt_Horas)
    End Sub
    Private Sub txt_Horas_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Horas.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    ''' <summary>
    ''' The "Standard" named format shows thousands separators and two decimals; for example, 3.5
    ''' becomes 3.50 (shown with a decimal comma in cultures that use one). Non-numeric text is left
    ''' for Formata_Campos and Gravar to turn into 0.
    ''' </summary>
    Private Sub txt_Horas_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Horas.Validating
        Try
            If IsNumeric(txt_Horas.Text) Then
                txt_Horas.Text = Format(CDbl(txt_Horas.Text), "Standard")
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region
End Class
