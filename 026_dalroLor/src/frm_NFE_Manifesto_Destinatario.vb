''' <summary>
''' Maintains the recipient's manifestation records for one electronic invoice key. Each key can
''' hold several numbered items, which are listed in a grid and edited one at a time in the fields
''' above it. Every path that loads a row sets the shared Codigo_Pesquisado and Nr_Chave and then
''' calls Localizar, which fills the screen and ends in Controla_Botoes(4). Novo and Cancelar drive
''' Controla_Botoes(1) for a blank entry, and Alterar drives Controla_Botoes(3) for editing. Gravar
''' writes through the same recordset Localizar reads, and Excluir renumbers the remaining items
''' through Atualiza_Item. Toolbar buttons only send configured function keys, so actions run
''' through the KeyDown handler, while Transmit builds, signs, schema-checks and sends the event XML
''' through the nfe class and then reloads the row to show the returned status.
''' </summary>
Public Class frm_NFE_Manifesto_Destinatario

    ''' <summary>
    ''' Recordset shared by Localizar and Gravar. Localizar opens it on the loaded row, and Gravar
    ''' updates that row while it stays open. Closing it, as Novo(2) and Excluir do, changes what
    ''' the next save writes into.
    ''' </summary>
    Private TbPre_VendaItens As New ADODB.Recordset
    Private TbPre_Venda_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load. Controla_Botoes, Relatorio, KeyDown,
    ''' FormClosing and Transmit read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so it must be
    ''' loaded before any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index to reselect after Carrega_Grid_Itens. A double-click sets it, typing a new
    ''' key resets it to 0, and a delete lowers it by one.
    ''' </summary>
    Private Linha_Atual As Integer
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private X_Unidade_Inteira As Boolean
    Private X_Altera_Valor_Pre_Venda As Boolean
    Private X_Preco_Venda_Custo_Medio As Boolean
    Private X_Produto_Promocao As Boolean
    Private Ds_Mensagem_Promocao As String
    ''' <summary>
    ''' Grid data, replaced with new objects on every Carrega_Grid_Itens call; Relatorio computes
    ''' the highest item number from this table.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Name of the form that opened this one, copied from frm_Nome in Load.
    ''' Carrega_Dados_Cabecalho, Localizar and Transmit branch on it.
    ''' </summary>
    Private frm_Manifesto As String = ""
    ''' <summary>
    ''' Current invoice key. It scopes Localizar, the grid query and item renumbering; when it is
    ''' empty, Localizar searches by item number alone.
    ''' </summary>
    Private Nr_Chave As String = ""
    ''' <summary>
    ''' Branch tax number read once in Load and passed into the manifestation XML on every transmit.
    ''' </summary>
    Private Nr_CNPJ_Filial As String = ""
    ''' <summary>
    ''' Screen snapshots for the change log. A one-element array means no previous snapshot; both
    ''' start that way and mode 1 resets them to it.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

#Region "ROTINAS PADRÕES DO SISTEMA"

    ''' <summary>
    ''' Loads the permission row with a client-side cursor and appends a read-only marker to the
    ''' caption when insert, delete and alter are all false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim strSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
                "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, 0, TbPermissoes, strSQL)
            strSQL = String.Empty
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text &= " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed positions in the main form's shared image list, so these
    ''' indexes must stay aligned with that list's order. An index the list lacks raises, and
    ''' Trata_Erros reports it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Transmitir.Image = frm_Principal.img_Menus.Images(24)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 prepares a blank entry, 3 enters edit mode, and 4
    ''' is the browse state after a load or save. A user with none of the three permissions gets a
    ''' locked screen whatever mode is asked. Any other mode value only refreshes the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means the next mode 4 takes a
                        ' fresh baseline for the new record without writing a change-log entry.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        X_Produto_Promocao = False
                        Ds_Mensagem_Promocao = ""
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ed_Status_MDE.Text = ""
                        ed_NrProtocoloMDE.Text = ""
                        If txt_DtEmissao.Enabled Then txt_DtEmissao.Focus()
                        ' The time comes from the server rather than the local clock, using the
                        ' same call Gravar uses when the time field is invalid.
                        txt_Hora_Emissao.Text = CStr(Busca_DataHora_Servidor(3))
                        ' Justification starts disabled; cmb_Evento's change handler enables it
                        ' only for the fourth event.
                        lab_Justificativa.Enabled = False
                        txt_Justificativa.Enabled = False
                        ' Runs after the permission-based field enabling, so the key copied from
                        ' the calling form, and the lock on its field, are applied last.
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission, mode 3 changes nothing and the browse buttons
                        ' stay as they were.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Procedures.Habilita_Campo(2, Me)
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
                        ' The current screen is captured. When the earlier snapshot has more than
                        ' one element, both snapshots go to Grava_Vetor_Dados_Tela for the record
                        ' in lbl_ID. The current one then becomes the baseline for the next save.
                        Vetor_Dados_Atual = CType(Procedures.Carrega_Vetor_Dados_Tela(Me), String())
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_NFE_MANIFESTO_DESTINATARIO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the manifestation. An unsaved record is saved first, and printing stops if it still
    ''' has no ID afterwards. A record in edit mode with alter permission is offered a save.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                'SOMENTE SALVAR NO MODO EDIÇÃO OU CADASTRO
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If
            st_Status.Text = "Aguarde... Buscando Último Item Manifesto Eletrônico."
            Application.DoEvents()
            ' Loads the highest item number in the grid table, not the row on screen: for items 1,
            ' 2 and 3 it prints item 3. An empty grid table gives DBNull, CLng raises, and the
            ' handler reports the error.
            Codigo_Pesquisado = CLng(Ds_Pesquisa.Tables("SEL_NFE_MANIFESTO_DESTINATARIO").Compute("MAX(CD_ITEM)", ""))
            Localizar()
            ' Only a status text beginning with "135" can be printed; Transmit reports the same
            ' prefix as already authorized.
            If Mid(ed_Status_MDE.Text, 1, 3) <> "135" Then
                MsgBox("Status do Manifesto Eletrônico não Permite Impressão!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()
                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                ' The report selection formula narrows the output to the current key and to the
                ' item number that Localizar just placed in ed_Item.
                Ds_Formula_Relatorio = "{SEL_NFE_MANIFESTO_DESTINATARIO.NR_CHAVE_NFE} = '" & Nr_Chave & "' AND " & _
                                        "{SEL_NFE_MANIFESTO_DESTINATARIO.CD_ITEM} = " & ed_Item.Text
                Procedures.Centra_Relatorio("rel_NFE_Manifesto_Destinatario.lay", "MANIFESTO DESTINATÁRIO.", "Relatório de Manifesto Eletrônico", New Opcoes_Relatorio(True, True), "", 0)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Once a protocol number is shown, the record cannot be edited. Otherwise, edit mode starts
    ''' only when the Edit button is enabled, which means from browse mode.
    ''' </summary>
    Private Sub Alterar()
        Try
            If ed_NrProtocoloMDE.Text <> "" Then
                MsgBox("Manifesto Eletrônico já possui Protocolo de Envio!" & vbNewLine & "Impossível Alterar MD-e.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                If btn_Editar.Enabled = True Then
                    Controla_Botoes(3)
                    If txt_DtEmissao.Enabled Then txt_DtEmissao.Focus()
                    st_Status.Text = "Pronto."
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database by its item number, which discards any edits.
    ''' An unsaved one is cleared and returned to blank-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            Else
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' The button state reflects both permission and mode, so the keyboard shortcut obeys
            ' the same rule as the button.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Procedures.Loading_Inicia(False)
                ' After the delete, the remaining items are renumbered and the grid is reloaded
                ' before the screen returns to blank entry.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NFE_MANIFESTO_DESTINATARIO WHERE (CD_ID = " & lbl_ID.Text & ")")
                ' Moves the remembered row up one to follow the shortened list. From row 0 it
                ' becomes -1, and Carrega_Grid_Itens then skips reselection.
                Linha_Atual -= 1
                Atualiza_Item()
                Carrega_Grid_Itens()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Novo(2) closes the shared recordset, so the next save starts from an empty result,
            ' and puts the screen in blank-entry mode.
            Novo(2)
            If txt_DtEmissao.Enabled Then txt_DtEmissao.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the manifestation row, writes it, and reloads it by item number. Comando is not
    ''' read here; every caller passes 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab so the current field's Validating handler runs, through the DoEvents
            ' below, before the error markers are checked.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            Dim Ds As String
            ' A missing date and a key that is not exactly 44 characters are marked as errors. An
            ' invalid time is replaced with the server time instead of being flagged.
            If IsDate(txt_DtEmissao.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão do Manifesto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsDate(txt_Hora_Emissao.Text) = False Then txt_Hora_Emissao.Text = CStr(Busca_DataHora_Servidor(3))
            If Len(txt_NFE.Text) <> 44 Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "Número da Chave da NF-e deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            With TbPre_VendaItens
                ' The recordset is opened only when it is closed, on a filter that matches no row
                ' (CD_ID = 0), which gives AddNew an empty target with the table's columns. When
                ' Localizar left it open on a row, that row is the one written.
                If .State = 0 Then
                    Ds = "SELECT * FROM DBO.TBL_NFE_MANIFESTO_DESTINATARIO WHERE (CD_ID = 0)"
                    .Open(Ds, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                    Ds = String.Empty
                End If
                If Not IsNumeric(lbl_ID.Text) Then
                    ' A non-numeric lbl_ID is what marks the record as new. New records get the
                    ' creating user and the next item number from Busca_MaxItem within the same
                    ' key.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = CStr(Busca_MaxItem("CD_ITEM", "TBL_NFE_MANIFESTO_DESTINATARIO", "NR_CHAVE_NFE = '" & Replace(txt_NFE.Text, "'", "''") & "'"))
                End If
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("NR_CHAVE_NFE").Value = txt_NFE.Text
                ' The event code is the first six characters of the combo text, so every combo
                ' entry must begin with its code.
                .Fields("CD_EVENTO").Value = Mid(cmb_Evento.Text, 1, 6)
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                If Trim(txt_Justificativa.Text) <> "" Then
                    .Fields("DS_JUSTIFICATIVA").Value = txt_Justificativa.Text
                Else
                    .Fields("DS_JUSTIFICATIVA").Value = DBNull.Value
                End If
                .Fields("DT_MANIFESTO").Value = txt_DtEmissao.Text
                .Fields("HR_MANIFESTO").Value = txt_Hora_Emissao.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Nr_Chave is taken before Update so that the reload below searches under the key
                ' just saved.
                Nr_Chave = txt_NFE.Text
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Not IsNumeric(lbl_ID.Text) Then
                ' The new CD_ID comes from Busca_Identity for the table. Once lbl_ID is numeric,
                ' later saves update the row instead of inserting a new one.
                lbl_ID.Text = CStr(Busca_Identity("TBL_NFE_MANIFESTO_DESTINATARIO"))
                If Trim(Nr_Chave) <> "" Then
                    txt_NFE.Text = Nr_Chave
                End If
                ' Both branches reload by item number, which also returns the screen to browse
                ' mode through Localizar.
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            Else
                If Trim(Nr_Chave) <> "" Then
                    txt_NFE.Text = Nr_Chave
                End If
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            End If
            frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
            Application.DoEvents()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending changes on an open, positioned recordset are discarded so that a failed save
            ' does not carry into the next Update.
            If TbPre_VendaItens.State = 1 AndAlso Not TbPre_VendaItens.BOF AndAlso Not TbPre_VendaItens.EOF Then TbPre_VendaItens.CancelUpdate()
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one row from the view into the screen, using the shared Codigo_Pesquisado as the item
    ''' number and Nr_Chave as the key. It then reloads the grid and enters browse mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means nothing to find.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Procedures.Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Dim Ds As String
            With TbPre_VendaItens
                ' Closing first lets the same recordset reopen on the new filter; Gravar relies on
                ' it staying open on this row afterwards.
                If .State = 1 Then .Close()
                ' With a key, the item number is matched inside that key. Without one, a row under
                ' any key with that item number can match.
                If Not String.IsNullOrEmpty(Trim(Nr_Chave)) Then
                    Ds = "SELECT * FROM DBO.SEL_NFE_MANIFESTO_DESTINATARIO WHERE (NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "') AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                Else
                    Ds = "SELECT * FROM DBO.SEL_NFE_MANIFESTO_DESTINATARIO WHERE (CD_ITEM = " & Codigo_Pesquisado & ")"
                End If
                .Open(Ds, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                ' Cleared right after use, so a later call without a new value stops at the zero
                ' check.
                Codigo_Pesquisado = 0
                Ds = String.Empty
                ' When nothing matches, the screen keeps its current contents and only switches to
                ' browse mode.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
                If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = CStr(.Fields("CD_ID").Value)
                If IsNumeric(.Fields("CD_ITEM").Value) = True Then ed_Item.Text = CStr(.Fields("CD_ITEM").Value)
                ' Status shows as "code : description"; for example, code 135 with description D
                ' becomes "135 : D". A null description blanks the whole field even when a code
                ' exists, so the "135" checks elsewhere then see empty text.
                If IsNumeric(.Fields("CD_STATUS_RETORNO_MDE").Value) Then
                    ed_Status_MDE.Text = CStr(.Fields("CD_STATUS_RETORNO_MDE").Value)
                Else
                    ed_Status_MDE.Text = ""
                End If
                If Not IsDBNull(.Fields("DS_STATUS_RETORNO_MDE").Value) Then
                    ed_Status_MDE.Text &= " : " & .Fields("DS_STATUS_RETORNO_MDE").Value
                Else
                    ed_Status_MDE.Text = ""
                End If
                ' Justification, protocol and key are copied only when they are not null;
                ' otherwise those fields keep whatever they held after Type_Cast.
                If Not IsDBNull(.Fields("DS_JUSTIFICATIVA").Value) Then
                    txt_Justificativa.Text = CStr(.Fields("DS_JUSTIFICATIVA").Value)
                End If
                If Not IsDBNull(.Fields("NR_PROTOCOLO_MDE").Value) Then
                    ed_NrProtocoloMDE.Text = CStr(.Fields("NR_PROTOCOLO_MDE").Value)
                End If
                If Not IsDBNull(.Fields("NR_CHAVE_NFE").Value) Then
                    txt_NFE.Text = CStr(.Fields("NR_CHAVE_NFE").Value)
                End If
                If IsDate(.Fields("DT_MANIFESTO").Value) = True Then txt_DtEmissao.Text = CStr(.Fields("DT_MANIFESTO").Value)
                ' The time is formatted as HH:mm:ss whatever form the column returns.
                If IsDate(.Fields("HR_MANIFESTO").Value) = True Then txt_Hora_Emissao.Text = Format(.Fields("HR_MANIFESTO").Value, "HH:mm:ss")
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                ' The combo is matched by prefix on the stored event code. It falls back to the
                ' first entry when the code is missing or not found.
                If IsNumeric(.Fields("CD_EVENTO").Value) Then
                    cmb_Evento.SelectedIndex = cmb_Evento.FindString(CStr(.Fields("CD_EVENTO").Value))
                    If cmb_Evento.SelectedIndex = -1 Then cmb_Evento.SelectedIndex = 0
                Else
                    cmb_Evento.SelectedIndex = 0
                End If
                ' When the form was opened from the destined-documents consultation, a row with
                ' status 135 writes the chosen event's label into the caller's current grid row.
                ' The labels follow the order of the combo entries.
                Select Case frm_Manifesto
                    Case "frm_NFe_Consulta_Documentos_Destinados"
                        If IsNumeric(.Fields("CD_STATUS_RETORNO_MDE").Value) Then
                            If .Fields("CD_STATUS_RETORNO_MDE").Value = 135 Then
                                Select Case cmb_Evento.SelectedIndex
                                    Case 0
                                        frm_NFe_Consulta_Documentos_Destinados.dgv_Pesquisa.CurrentRow.Cells("cSitConf").Value = "Confirmação da Operação"
                                    Case 1
                                        frm_NFe_Consulta_Documentos_Destinados.dgv_Pesquisa.CurrentRow.Cells("cSitConf").Value = "Ciência da Operação"
                                    Case 2
                                        frm_NFe_Consulta_Documentos_Destinados.dgv_Pesquisa.CurrentRow.Cells("cSitConf").Value = "Operação Desconhecida"
                                    Case 3
                                        frm_NFe_Consulta_Documentos_Destinados.dgv_Pesquisa.CurrentRow.Cells("cSitConf").Value = "Operação não Realizada"
                                End Select
                            End If
                        End If

                End Select
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
            End With
            ' Records the focused control's text as the baseline that the Validating handlers
            ' compare against, so a freshly loaded value does not count as an edit.
            If Not ActiveControl Is Nothing Then txt_DescCampo = ActiveControl.Text
            Carrega_Grid_Itens()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the keyboard and from Load: it requires the New button to be enabled
    ''' and offers a save while the screen is in edit or new mode (Edit disabled). Comando 2 closes
    ''' the shared recordset. Every value ends in blank-entry mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbPre_VendaItens.State = 1 Then TbPre_VendaItens.Close()
            End If
            Procedures.Type_Cast(Me)
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FUNÇÕES & ROTINAS"

    ''' <summary>
    ''' Fills in the key for a new entry. When the caller is one of the listed invoice or import
    ''' forms, the key is copied from that form, its field is locked and the search button is
    ''' hidden. From any other caller the field stays editable, search is shown, and an earlier
    ''' Nr_Chave is kept.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            txt_NFE.Enabled = False
            Select Case frm_Manifesto
                Case "frm_NotaFiscal_Entrada"
                    txt_NFE.Text = frm_NotaFiscal_Entrada.txt_NFE.Text
                    btn_Pesquisar.Visible = False
                    Nr_Chave = txt_NFE.Text

                Case "frm_Outras_Notas"
                    txt_NFE.Text = frm_Outras_Notas.ed_NFE.Text
                    btn_Pesquisar.Visible = False
                    Nr_Chave = txt_NFE.Text

                Case "frm_NFe_Consulta_Documentos_Destinados"
                    ' Reads the caller's current grid row, so a row must still be selected there
                    ' when this form opens.
                    txt_NFE.Text = CStr(frm_NFe_Consulta_Documentos_Destinados.dgv_Pesquisa.CurrentRow.Cells("chNFe").Value)
                    btn_Pesquisar.Visible = False
                    Nr_Chave = txt_NFE.Text

                Case "frm_Importar_NFe_NotaFiscal_Entrada"
                    txt_NFE.Text = frm_Importar_NFe_NotaFiscal_Entrada.txt_Chave_NFE.Text
                    btn_Pesquisar.Visible = False
                    Nr_Chave = txt_NFE.Text

                Case "frm_Importar_NFe_Outras_Notas"
                    txt_NFE.Text = frm_Importar_NFe_Outras_Notas.txt_Chave_NFE.Text
                    btn_Pesquisar.Visible = False
                    Nr_Chave = txt_NFE.Text

                Case "frm_Importar_NFe"
                    txt_NFE.Text = frm_Importar_NFe.txt_Chave_NFE.Text
                    btn_Pesquisar.Visible = False
                    Nr_Chave = txt_NFE.Text

                Case Else
                    If Trim(Nr_Chave) <> "" Then txt_NFE.Text = Nr_Chave
                    btn_Pesquisar.Visible = True
                    txt_NFE.Enabled = True

            End Select
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every item for Nr_Chave in item order, binding the grid through a fresh DataSet and
    ''' BindingSource each time.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Ds_Pesquisa = New DataSet
            Bs_Pesquisa = New BindingSource
            Dim strSQL As String = "SELECT * FROM DBO.SEL_NFE_MANIFESTO_DESTINATARIO WHERE (NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "') ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(strSQL, Ds_Pesquisa, "SEL_NFE_MANIFESTO_DESTINATARIO", 0)
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_NFE_MANIFESTO_DESTINATARIO").TableName
            dgv_Detalhamento.DataSource = Bs_Pesquisa
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Reselection runs only for rows after the first. An index past the last row
                ' raises, and the handler reports it.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Procedures.Loading_Fim(False)
            strSQL = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the key's items as 1, 2, 3 and so on in their current order after a delete; items
    ''' 1, 3 and 4 become 1, 2 and 3. Each row is updated by its old item number. Because the rows
    ''' are walked in ascending order, each new number is never higher than the old one.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tb As New ADODB.Recordset
            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim strSQL As String = "SELECT * FROM DBO.TBL_NFE_MANIFESTO_DESTINATARIO WHERE (NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "') ORDER BY CD_ITEM"
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, 0, Tb, strSQL)
                strSQL = String.Empty
                If .RecordCount > 0 Then
                    Dim I As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO SET CD_ITEM = " & I & _
                                                  " WHERE (NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "') AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        I += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            Tb = Nothing
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ROTINAS DO SISTEMA"

    ''' <summary>
    ''' Centers two column headers and turns off automatic column creation. Shown runs this before
    ''' the first grid load, so these columns must already exist in the grid's design.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_MANIFESTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes whichever recordsets are still open, drops the references, and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_NFE_Manifesto_Destinatario_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbPre_VendaItens.State = 1 Then TbPre_VendaItens.Close()
            TbPre_VendaItens = Nothing
            If TbPre_Venda_Total.State = 1 Then TbPre_Venda_Total.Close()
            TbPre_Venda_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Procedures.Libera_Form(Me)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar button sends one of the configured keys, so each action is reached here. A key
    ''' pressed with Shift held matches no branch and does nothing.
    ''' </summary>
    Private Sub frm_NFE_Manifesto_Destinatario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_DtEmissao.Enabled Then txt_DtEmissao.Focus()
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                'SOMENTE SALVAR NO MODO EDIÇÃO OU CADASTRO
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If Verifica_Localizar(lbl_ID.Text, "TBL_NFE_MANIFESTO_DESTINATARIO", "CD_ID", 0) = True Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' The search form opens with frm_Nome set to this form. Localizar then loads
                ' whatever Codigo_Pesquisado holds under the key now in txt_NFE, and does nothing
                ' when that value is zero.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = False Then
                    frm_Nome = Me.Name
                    Procedures.Centra_Pesquisa(frm_PesqNFE_Manifestacao, "frm_NFE_Manifesto_Destinatario", False, False)
                    Nr_Chave = txt_NFE.Text
                    Localizar()
                End If
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the date before Cancelar reloads or clears the screen.
                If txt_DtEmissao.Enabled Then txt_DtEmissao.Focus()
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Procedures.Informacao_Tabelas(Me, "TBL_NFE_MANIFESTO_DESTINATARIO", "SEL_NFE_MANIFESTO_DESTINATARIO")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NFE_Manifesto_Destinatario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key pressed on the form is passed to Enter_Tab.
            Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NFE_Manifesto_Destinatario_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' When opened from a registration screen with a code, the header is aligned
                    ' and the record is loaded directly. Maximize is skipped.
                    If Codigo_Pesquisado > 0 Then
                        Alinha_Header()
                        Localizar()
                        Exit Sub
                    End If
            End Select
            ' Normal opening: align the headers, load the grid for the current Nr_Chave, then
            ' maximize the window.
            Alinha_Header()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NFE_Manifesto_Destinatario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Order matters: the permission row must exist before Novo(0) reaches Controla_Botoes.
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Procedures.Carrega_Configuracoes_Formulario(Me)
            Procedures.Cria_TxtFoco(Me)
            ' Both recordsets use the shared connection with client-side cursors, which gives
            ' Localizar a usable RecordCount.
            With TbPre_VendaItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            With TbPre_Venda_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' frm_Nome is captured here because this form later overwrites it with its own name
            ' before opening the search forms.
            frm_Manifesto = frm_Nome
            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Filial."
            Application.DoEvents()
            Nr_CNPJ_Filial = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, "NR_CPFCNPJ",
                                                "SEL_EMPRESAS_FILIAIS_PESQUISA", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            ' Starts in blank-entry mode, which also pulls the key from the calling form through
            ' Carrega_Dados_Cabecalho.
            Novo(0)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NFE_Manifesto_Destinatario_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The prompt appears only for users with alter permission whose screen is in edit or
            ' new mode (Edit disabled).
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing and the user declines to save, the
                            ' form is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' After a Yes, a save that left error markers keeps the form open. After a No the
                ' markers were cleared, so the form closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The button only sends its configured key, so KeyDown applies the same checks as the
            ' keyboard shortcut; the other toolbar buttons below work the same way.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' Loads the clicked item under the current key and remembers its row so the reloaded
            ' grid reselects it.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ROTINAS AO SAIR DO CONTROLE"

    Private Sub txt_Motivo_VlUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Justificativa.GotFocus
        Procedures.ComFocus(Me, txt_Justificativa, "Descrição da Correção", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Justificativa.LostFocus
        Procedures.SemFocus(Me, txt_Justificativa, 1)
    End Sub

    Private Sub txt_Motivo_VlUnitario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Justificativa.KeyDown
        ' Enter without Ctrl offers to save the item; with Ctrl held, the key passes on to the
        ' field.
        If e.Modifiers <> Keys.Control And e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_Motivo_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Justificativa.Validating
        ' Only a value that differs from txt_DescCampo is checked. A blank justification is marked
        ' as an error, and any other text clears the marker.
        If txt_Justificativa.Text <> txt_DescCampo Then
            If Trim(txt_Justificativa.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Justificativa, "Descrição da Correção.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Justificativa, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

#End Region

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only for a saved record; frm_Nome is set to this form before the
        ' log search opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Procedures.ComFocus(Me, txt_DtEmissao, "Data de Emissão da Correção.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Procedures.SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' A non-blank date that Format_Data rejects keeps focus in the field. A blank one is
            ' left for Gravar to flag.
            If Trim(txt_DtEmissao.Text) <> "" Then
                If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Transmitir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transmitir.Click
        Try
            ' A record in edit or new mode is saved first; if it still has no ID afterwards, there
            ' is nothing to send.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    Gravar(0)
                    If Not IsNumeric(lbl_ID.Text) Then Exit Sub
                End If
            End If
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            If Not IsNumeric(ed_Item.Text) Then Exit Sub
            ' A status starting with "135" is reported as already authorized, and the user may
            ' only e-mail it. When the caller is the invoice import form, frm_Chamou gets an
            ' "_Importacao" suffix.
            If Mid(ed_Status_MDE.Text, 1, 3) = "135" Then
                MsgBox("MD-e já Encontra-se Autorizado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                If MsgBox("Enviar Informações do Manifesto Eletrônico para o Destinatário/Fornecedor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    If frm_Manifesto = "frm_Importar_NFe_NotaFiscal_Entrada" Then
                        frm_Chamou = Me.Name & "_Importacao"
                    Else
                        frm_Chamou = Me.Name
                    End If
                    Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Email)
                End If
                Exit Sub
            End If
            Dim objNfe As New nfe
            ' When the central certificate service is not in use, a certificate name must be
            ' known. The user picks one once through Busca_Nome_X509, and the choice stays in
            ' Variaveis for later sends.
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = False Then
                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                    Variaveis.Ds_Nome_Certificado = objNfe.Busca_Nome_X509()
                    If Trim(Variaveis.Ds_Nome_Certificado) = "" Then Exit Sub
                End If
            End If
            ' The event ID is the key followed by a two-digit item number: item 3 appends "03", so
            ' a 44-digit key gives 46 characters.
            Dim Strid As String = txt_NFE.Text & Format(CDbl(ed_Item.Text), "00")
            ' First pass: sign into the Validacao folder only to check the XML against the
            ' confRecebto schema, whose version is read from SEL_NFE_LAYOUT. A failure stores that
            ' XML on the record and stops before anything is sent. An empty result from Assinar
            ' skips the check.
            objNfe.XML_Manifesto_Destinatario(lbl_ID.Text, Nr_CNPJ_Filial, Strid, ed_Item.Text)
            If objNfe.Assinar(Strid, "7", Variaveis.Ds_Nome_Certificado, "Validacao") <> "" Then
                If Not objNfe.ValidaXml(My.Application.Info.DirectoryPath & "\MDe\Validacao\ID" & Mid(cmb_Evento.Text, 1, 6) & Strid & ".xml",
                                 My.Application.Info.DirectoryPath & "\MDe\Schemas\confRecebto_v" & Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, "DS_VERSAO",
                                                                                                                    "SEL_NFE_LAYOUT", "DS_LAYOUT = 'MDe'", "", "") & ".xsd", 7) Then
                    objNfe.Grava_XML_DataBase(CLng(lbl_ID.Text), txt_NFE.Text, My.Application.Info.DirectoryPath & "\MDe\Validacao\ID" & Mid(cmb_Evento.Text, 1, 6) & Strid & ".xml", 7)
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
            End If
            ' Second pass: rebuild and sign into Assinadas, validate again, store the XML, and
            ' send it to the MDeRecepcao service. File names are "ID" followed by the first six
            ' characters of the event text and then the event ID.
            If MsgBox("Deseja Transmitir a Manifestação do Destinatário MD-e?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Procedures.Loading_Inicia(False)
            objNfe.XML_Manifesto_Destinatario(lbl_ID.Text, Nr_CNPJ_Filial, Strid, ed_Item.Text)
            If objNfe.Assinar(Strid, "7", Variaveis.Ds_Nome_Certificado, "Assinadas") <> "" Then
                If Not objNfe.ValidaXml(My.Application.Info.DirectoryPath & "\MDe\Assinadas\ID" & Mid(cmb_Evento.Text, 1, 6) & Strid & ".xml",
                                     My.Application.Info.DirectoryPath & "\MDe\Schemas\confRecebto_v" & Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, "DS_VERSAO",
                                                                                                            "SEL_NFE_LAYOUT", "DS_LAYOUT = 'MDe'", "", "") & ".xsd", 7) Then
                    Me.Cursor = Cursors.Default
                    Procedures.Loading_Fim(False)
                    Exit Sub
                Else
                    objNfe.Grava_XML_DataBase(CLng(lbl_ID.Text), txt_NFE.Text, My.Application.Info.DirectoryPath & "\MDe\Assinadas\ID" & Mid(cmb_Evento.Text, 1, 6) & Strid & ".xml", 7)
                    objNfe.WS_EnviarMDE(Variaveis.Ds_Nome_Certificado, objNfe.WS_Endereco("MDeRecepcao", Nothing, 0), Strid, Mid(cmb_Evento.Text, 1, 6), 1)
                End If
            End If
            ' Reloading the row shows the status the send recorded, and that status decides
            ' whether the e-mail offer follows.
            Codigo_Pesquisado = CLng(ed_Item.Text)
            Localizar()
            Me.Cursor = Cursors.Default
            Procedures.Loading_Fim(False)
            If Mid(ed_Status_MDE.Text, 1, 3) = "135" Then
                If MsgBox("Enviar Informações do Manifesto Eletrônico para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    frm_Chamou = Me.Name
                    Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Email)
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Hora_Emissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Hora_Emissao.GotFocus
        Procedures.ComFocus(Me, txt_Hora_Emissao, "Hora de Emissão.", 0)
    End Sub

    Private Sub txt_Hora_Emissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Hora_Emissao.LostFocus
        Procedures.SemFocus(Me, txt_Hora_Emissao, 1)
    End Sub

    Private Sub txt_Hora_Emissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Hora_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Hora_Emissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Hora_Emissao.Validating
        Try
            If Trim(txt_Hora_Emissao.Text) <> "" Then
                ' A non-blank time that Format_Hora rejects keeps focus in the field. A blank one
                ' is later filled by Gravar with the server time.
                If Format_Hora(txt_Hora_Emissao, txt_Hora_Emissao.Text) = False Then e.Cancel = True
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NFE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NFE.GotFocus
        Procedures.ComFocus(Me, txt_NFE, "Número da Chave da NF-e.", 0)
    End Sub

    Private Sub txt_NFE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NFE.LostFocus
        Procedures.SemFocus(Me, txt_NFE, 1)
    End Sub

    Private Sub txt_NFE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NFE.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NFE_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NFE.Validating
        ' The marker is cleared first so a blank or unchanged key never keeps an old error; Gravar
        ' checks the length again before saving.
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "", ErrorIconAlignment.MiddleLeft)
        If txt_NFE.Text <> txt_DescCampo Then
            If Trim(txt_NFE.Text) <> "" Then
                If Len(txt_NFE.Text) <> 44 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "Número da Chave da NF-e deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "", ErrorIconAlignment.MiddleLeft)
                ' The grid is reloaded for the typed key, keeping the screen as entered.
                Nr_Chave = txt_NFE.Text
                Linha_Atual = 0
                Carrega_Grid_Itens()
            End If
        End If
    End Sub

    Private Sub cmb_Evento_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Evento.SelectedValueChanged
        ' Only the fourth event (index 3) takes a justification; for every other event the field
        ' and its label are disabled.
        Select Case cmb_Evento.SelectedIndex
            Case 3
                lab_Justificativa.Enabled = True
                txt_Justificativa.Enabled = True
            Case Else
                lab_Justificativa.Enabled = False
                txt_Justificativa.Enabled = False
        End Select
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form before the search key goes to KeyDown.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub
End Class
