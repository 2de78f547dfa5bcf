' Edits two extra fields of one note item: the purchase order number and the purchase order item
' number, stored on a row of TBL_NOTAS_EMITIDAS_ITENS. Load reads the user's permissions, copies
' the item header from frm_Outras_Notas_Itens, and calls Localizar. Localizar reads the row from
' the SEL_NOTAS_EMITIDAS_ITENS view into the screen and switches to edit mode. Gravar writes the
' screen back through an ADODB recordset, reloads, logs the changed fields and closes the form.
' The routines share the open recordset and the global Codigo_Pesquisado, and they use the Enabled
' state of the toolbar buttons as the current mode, which Novo, Alterar, Excluir, Gravar and
' FormClosing test before acting.
Imports ADODB

Public Class frm_Outras_Notas_Itens_Dados_Adicionais
#Region "  DECLARAÇÃO DE VARIÁVEIS GLOBAIS DO MÓDULO "

    ''' <summary>
    ''' Load gives it a client-side cursor and the shared connection. Localizar closes and reopens
    ''' it on the view, while Gravar opens the base table only when it is closed. So after a normal
    ''' load, Gravar updates the row through the recordset that Localizar left open on the view.
    ''' </summary>
    Dim Tb_DadosAdicionais As New ADODB.Recordset '************************* TABELA ESPECÍFICA DO FORMULÁRIO
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load before anything else runs. Its X_INCLUIR, X_EXCLUIR
    ''' and X_ALTERAR fields are read by Controla_Botoes and FormClosing, so it must be open and
    ''' positioned on a row before either runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    Dim Ds_Pesquisa As New DataSet '                             DECLARA OBJETO DE DATASET PARA PESQUISA
    Dim Bs_Pesquisa As New BindingSource ' DECLARA OBJETO DE BINDINGSOURCE PARA PESQUISA

    Dim Dt_Adapter As OleDb.OleDbDataAdapter '                  DECLARA OBJETO DE ADAPTER PARA PESQUISA

    ' OBJETOS NECESSÁRIOS PARA PESQUISA
    Dim myDA As System.Data.SqlClient.SqlDataAdapter
    Dim myDataSet As DataSet

#End Region

#Region "  VARIÁVEIS LOCAIS DO MÓDULO  "

    Dim Nr_Umidade As String '                                  RECEBE A TAXA DE UMIDADE ENTRE OS START´S E STRU´S

    ''' <summary>
    ''' Controla_Botoes(1) copies this and Desc_Entidade into the header labels, but only when it is
    ''' greater than zero.
    ''' </summary>
    Dim Cod_Entidade As Long '                                  RECEBE O CÓD ENTIDADE DE UM FORM ATIVO
    Dim Desc_Entidade As String '                               RECEBE A DESCRIÇÃO DA ENTIDADE DE UM FORM ATIVO

    ' VARIÁVEIS PARA COMPARAÇÃO DO VETOR
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' A one-element array marks a missing snapshot: Controla_Botoes(4) logs field changes only
    ''' when the previous snapshot has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

#End Region

#Region "  ROTINAS GLOBAIS DO MÓDULO  "

    ' Verifica as permissões do usuário logado e retorna para a variável local
    Private Function Get_Permissao_User_OLD() As Byte

        ' Builds the read-only caption from the permission row; the function returns no value of
        ' its own, so the caller gets the Byte default of 0.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' A client-side cursor is set before the open so the recordset can report RecordCount
            ' and field values locally.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' BUSCA AS PERMISSÕES DO USUÁRIO
            Dim STrVerificaTabela As String

            ' The view is filtered by this form's Name and the logged user's code, so the
            ' permissions apply per form and per user; only the first returned row is read below.
            STrVerificaTabela = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                                "(DS_NOMEFORM = '" & Me.Name & "') AND " & _
                               "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _
                                 TbPermissoes, STrVerificaTabela)

            STrVerificaTabela = String.Empty

            ' Only when all three flags are false is the form treated as read-only; any single
            ' true flag leaves the caption unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Function

    ' Carrega as imagens dos botões e dos desenhos
    Private Sub Carrega_Imagens()

        Try
            ' Each index is a position in frm_Principal.img_Menus. If an index is out of range,
            ' the exception stops the sequence, so the buttons after it keep no image and the
            ' error goes to Trata_Erros.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ' Habilita, desabilita e limpa campos
    ' Comando = 1 ---> Novo
    ' Comando = 3 ---> Alterar
    ' Comando = 4 ---> Salvar
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        ' Comando values other than 1, 3 and 4 change nothing but the status text; a read-only
        ' user always lands in the first branch whatever Comando is.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' CONTROLA OS BOTÕES DE ACORDO COM AS PERMISSÕES
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' Locks every field and all editing buttons, leaving only Cancelar, navigation and
                ' exit to the read-only user.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False ' botão novo
                btn_Salvar.Enabled = False ' botão salvar
                btn_Editar.Enabled = False ' botão editar
                btn_Excluir.Enabled = False ' botão excluir
            Else
                Select Case Comando
                    Case 1 ' Comando para Novo Registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' HABILITA
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            ' In new mode Excluir works as discard: with no numeric code in
                            ' lbl_Cod, Excluir only asks to cancel the entry and clears the
                            ' screen.
                            btn_Excluir.Enabled = True
                        Else
                            ' DESABILITA
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False

                            btn_Excluir.Enabled = False
                        End If

                        ' LIMPA O VETOR DE TELA
                        ReDim Vetor_Dados_Atual(0)
                        ' Both snapshots are reset to one element, so the next Controla_Botoes(4)
                        ' sees Length 1 and skips the change log for a record with no prior image.
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        If Cod_Entidade > 0 Then
                            lbl_Cod.Text = Cod_Entidade
                            lbl_Produto.Text = Desc_Entidade
                        End If

                        ' LIMPA O ERRORPROVIDER
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR nothing changes here, so the buttons keep whatever state
                    ' the previous call left.
                    Case 3 ' Comando de Alteração
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            ' HABILITA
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
                    ' Used after a save or load: fields are locked and Novo and Editar follow the
                    ' insert and alter permissions.
                    Case 4 ' COMANDO PARA EXCLUSÃO, LOCALIZAÇÃO E RETORNO DO RELACIONAMENTO
                        ' DESABILITA
                        Call Habilita_Campo(2, Me)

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

                        ' LIMPA O ERRORPROVIDER
                        frm_Principal.ErrorProvider.Clear()

                        ' CARREGA O VETOR DE TELA
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' *********************************************************************************************************
                        ' ROTINA PARA GRAVAR OS DADOS DA MOVIMENTAÇÃO DE CADA CAMPO DA TELA
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Runs only when a before-image exists; the current screen array is
                            ' compared with the previous one and written against the lbl_ID key.
                            ' The next line then makes the current array the baseline, so a second
                            ' save logs only what changed since the first.
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_ITENS", lbl_ID.Text,
                                                            Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' CARREGA O VETOR ANTERIOR
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ' Rotina para acrescentar novo registro
    '   Comando = 0 --> Salvar
    '   Comando = 1 --> Desprezar
    '   Comando = 2 --> Salvar anterior e Novo
    Private Sub Novo(ByVal Comando As Byte)

        ' Comando 0 is the save-then-new path, Comando 2 is the clear path used by Excluir, and
        ' any other value just clears the screen and enters new mode.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' testar se foi chamado pela rotina Salvar
            If Comando = 0 Then
                ' testa se pode incluir
                If btn_Novo.Enabled = False Then
                    ' A disabled Novo button means insert is not permitted or a new record is
                    ' already being entered, so nothing happens.
                    Exit Sub
                End If

                ' verifica se foi chamado pela rotina editar
                If btn_Editar.Enabled = False Then
                    ' Vai ser montado uma nova inclusão, então salva respectivo registro
                    If MsgBox("Salvar Registro?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                              My.Application.Info.Title) = vbYes Then
                        ' A disabled Editar button means the screen is in edit or new mode, so
                        ' pending changes are offered for saving first. Gravar closes the form
                        ' when it succeeds.
                        Call Gravar(0)

                    End If
                End If
            End If

            ' VERIFICA SE DESEJA LIMPAR OS DADOS DA TELA
            If Comando = 2 Then
                ' Closing the recordset makes the next Gravar reopen it on the base table by
                ' lbl_ID instead of reusing the last loaded row.
                If Tb_DadosAdicionais.State = 1 Then Tb_DadosAdicionais.Close()
            End If

            ' Limpando Formulário para ser criado um novo!!!
            Call Type_Cast(Me)

            ' Controla_Botões
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ' Rotina para alterar dados no registro selecionado
    Private Sub Alterar()

        ' The Enabled state of btn_Editar is the gate, so Alterar does nothing while already
        ' editing or when the user may not alter.
        Try
            ' TESTA SE PODE ALTERAR
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            ' controla botões
            Call Controla_Botoes(3)

            ' Focus goes to the order item box only when it was actually unlocked by
            ' Controla_Botoes(3).
            If txt_Cod_Item_OC.Enabled Then txt_Cod_Item_OC.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ' Rotina para cancelar cadastramento ou alteração de registro - Versão com registro atual.
    Private Sub Cancelar()

        ' With a numeric lbl_ID the stored row is reloaded, discarding screen edits; for example
        ' lbl_ID "15" makes Localizar read CD_ID = 15. Otherwise the screen is cleared back to new
        ' mode.
        Try
            ' Verifica se o campo na tela é numérico
            If IsNumeric(lbl_ID.Text) Then
                ' Fornece o código para exibir os dados
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()
            Else
                ' Limpando Formulário para ser criado um novo!!!
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ' Rotina que exclui o registro em uso
    Private Sub Excluir()

        ' The Enabled state of btn_Excluir decides whether the key or button does anything at all.
        Try
            ' TESTA SE PODE EXCLUIR
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Verifica se o campo na tela é numérico
            If IsNumeric(lbl_Cod.Text) Then
                ' The default button is No, so pressing Enter on the prompt keeps the data.
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Produto.Text & "?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                ' The progress display started here is not ended in this routine; Novo(2) follows
                ' directly.
                Call Loading_Inicia(False)

                ' Rows are matched on CD_ENTIDADE against lbl_Cod, which holds the product code
                ' copied from the parent form, not on the CD_ID that Localizar and Gravar use.
                Call Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")
            Else
                ' Without a numeric code there is nothing stored to delete, so the prompt only
                ' asks whether to drop the entry being typed.
                If MsgBox("Cancelar Cadastro?",
                           MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                           My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' limpa os dados da tela, e controla botões
            Call Novo(2)

            If txt_Cod_Item_OC.Enabled Then txt_Cod_Item_OC.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ' comando = 0 ---> Depois de Gravar passa para novo registro
    '         = 1 ---> Não passa por novo registro
    Private Sub Gravar(ByVal Comando As Byte)

        ' The Comando argument is not read in the body; both shortcut and prompt paths run the
        ' same save, reload and close sequence.
        Try
            ' TESTA SE PODE SALVAR
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' FORÇA OCORRER UM LostFocus
            SendKeys.Send("{TAB}")

            ' VERIFICANDO SE EXISTE ALGUM PRODUTO PARA GRAVAR
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the TAB sent above be processed, so the focused box's LostFocus
            ' handler runs before its text is read.
            Application.DoEvents()

            ' The row key comes from lbl_ID, which Carrega_Dados_Cabecalho copies from the parent
            ' form; without a numeric key the save stops before any database work.
            If IsNumeric(lbl_ID.Text) = False Then
                MsgBox("Serviço não Localizado!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With Tb_DadosAdicionais
                ' The base table is opened only if no recordset is open, which after Localizar or
                ' Alterar is not the case.
                If .State = 0 Then
                    Dim STrSql As String

                    STrSql = ""

                    STrSql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE (CD_ID = " & lbl_ID.Text & ")"

                    .Open(STrSql,, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    STrSql = String.Empty
                End If

                ' With no row nothing is written, and the flow still goes on to Localizar, which
                ' reports that nothing was found and closes the form.
                If .RecordCount > 0 Then
                    ' ****************************
                    ' ATRIBUI OS VALORES DA TELA
                    ' ****************************
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DS_PEDIDO_COMPRA_NFE").Value = txt_NroPedidoCompra.Text

                    If IsNumeric(txt_Cod_Item_OC.Text) Then
                        ' Text such as "12" is stored as the item number, while an empty box is
                        ' stored as NULL instead of zero.
                        .Fields("NR_ITEM_ORDEM_COMPRA").Value = txt_Cod_Item_OC.Text
                    Else
                        .Fields("NR_ITEM_ORDEM_COMPRA").Value = DBNull.Value
                    End If

                    ' The update time comes from the server clock through Busca_DataHora_Servidor,
                    ' not from the workstation.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)

                    ' Update
                    .Update()
                End If
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading ends in Controla_Botoes(3); Controla_Botoes(4) then takes the new screen
            ' snapshot and logs its differences from the one taken in Load before the form closes.
            Codigo_Pesquisado = lbl_ID.Text
            Call Localizar()

            ' controla botões
            frm_Principal.st_Status.Text = "Pronto."
            Call Controla_Botoes(4)

            Me.Close()
        Catch Ex As Exception
            ' Pending field assignments are dropped when the recordset is on a valid row, so a
            ' failed Update does not leave the row in edit state.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ' Rotina para localizar cadastro de acordo com o código fornecido
    Private Sub Localizar()

        ' The screen is cleared first, so fields whose columns are NULL stay blank instead of
        ' keeping values from a previous record.
        Try
            ' Limpa os dados da tela
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' Inicializando Progressbar
            Call Loading_Inicia(False)

            ' MontaSQL
            With Tb_DadosAdicionais
                ' Closing before reopening lets the same recordset be reused for each lookup.
                If .State = 1 Then .Close()

                Dim STrSql As String

                STrSql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(STrSql,, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The global key is consumed here, so every caller must set Codigo_Pesquisado
                ' again before each call.
                Codigo_Pesquisado = 0

                STrSql = String.Empty

                If .RecordCount > 0 Then
                    ' *****************************
                    ' EXIBE OS DADOS NA TELA
                    ' *****************************
                    If IsDBNull(.Fields("DS_PEDIDO_COMPRA_NFE").Value) = False Then
                        ' NULL columns are skipped, because assigning DBNull to a Text property
                        ' would raise an error.
                        txt_NroPedidoCompra.Text = .Fields("DS_PEDIDO_COMPRA_NFE").Value
                    End If

                    ' Dates are shown only when the column holds a valid date, which leaves the
                    ' label empty for NULL.
                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    If (IsDBNull(.Fields("NR_ITEM_ORDEM_COMPRA").Value) = False) Then
                        ' When an order item is stored, the box shows the stored
                        ' NR_ITEM_ORDEM_COMPRA value.
                        txt_Cod_Item_OC.Text = .Fields("NR_ITEM_ORDEM_COMPRA").Value
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' The login names come from the view, which is why Localizar reads
                    ' SEL_NOTAS_EMITIDAS_ITENS instead of the base table.
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If

                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If
                Else
                    MsgBox("Nenhum Registro Localizado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                           My.Application.Info.Title)

                    Call Loading_Fim(False)

                    ' The routine stops once the form is closed, so the header load and
                    ' Controla_Botoes(3) below do not run.
                    Me.Close()
                    Exit Sub
                End If
            End With

            ' Ends the progress display that was started before the query.
            Call Loading_Fim(False)

            ' CARREGA Dados do Cabeçalho
            Call Carrega_Dados_Cabecalho()

            ' controla botões
            Call Controla_Botoes(3)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ' Carrega os dados da entidade em questão
    Private Sub Carrega_Dados_Cabecalho()
        ' Reads the default instance of frm_Outras_Notas_Itens directly, so that form must hold
        ' the selected item. lbl_ID set here is the key used by Localizar and Gravar.
        Try
            ' Código do Item
            lbl_ID.Text = frm_Outras_Notas_Itens.lbl_ID.Text

            ' Código Produtos
            lbl_Cod.Text = frm_Outras_Notas_Itens.txt_Produto.Text

            ' Item
            lbl_Item.Text = frm_Outras_Notas_Itens.ed_Item.Text

            ' Nome Produto
            lbl_Produto.Text = frm_Outras_Notas_Itens.lbl_Produto.Text
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "  ROTINAS DO FORMULÁRIO  "

    Private Sub frm_Outras_Notas_Itens_Dados_Adicionais_FormClosed(ByVal sender As Object,
                                                                   ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                                                        Handles Me.FormClosed
        ' Closes the recordsets only if they are open (State 1), then releases them before
        ' Libera_Form.
        Try
            ' fChAr TaBeLaS
            If Tb_DadosAdicionais.State = 1 Then Tb_DadosAdicionais.Close()
            Tb_DadosAdicionais = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Dados_Adicionais_KeyDown(ByVal sender As Object,
                                                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                                    Handles Me.KeyDown
        ' Both the toolbar buttons and the keyboard arrive here, because each button sends its
        ' shortcut key through SendKeys; e.Handled stays False, so the key is not consumed.
        Try
            ' SALVAR DADOS - ((ALT)+(S))
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Call Gravar(0)
                Exit Sub
            End If

            ' EDITAR DADOS - ((ALT)+(E))
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False

                Call Alterar()
                Exit Sub
            End If

            ' CANCELAR - ((ALT)+(C))
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If txt_Cod_Item_OC.Enabled Then txt_Cod_Item_OC.Focus()
                Call Cancelar()
                Exit Sub
            End If

            ' CANCELAR - ((ALT)+(C))
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If txt_Cod_Item_OC.Enabled Then txt_Cod_Item_OC.Focus()
                Call Cancelar()
                Exit Sub
            End If

            ' informações da tabela - ((ALT)+(F12))
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                ' Shows table information, passing both the base table and the view this form
                ' reads.
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS", "SEL_NOTAS_EMITIDAS_ITENS")
                Exit Sub
            End If

            ' SAIR DO FORMULÁRIO - ((ALT)+(Q))
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Dados_Adicionais_KeyPress(ByVal sender As Object,
                                                                 ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                                    Handles Me.KeyPress
        ' Enter_Tab receives every key press on the form, so Enter can move between fields.
        Try
            ' ENTER AS TABS
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "  ROTINAS DOS CONTROLES  "

    ' Barra de Ferramentas - Menu/ Tabela Específica do Formulário
    Private Sub btn_Editar_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Busca_Descricao_Tecla turns the shortcut code into a SendKeys key name, so the click
            ' runs the same path as the key in the KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object,
                                     ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object,
                               ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Dados_Adicionais_Load(ByVal sender As System.Object,
                                                             ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order is required: permissions must be loaded before Localizar reaches
        ' Controla_Botoes, and the recordset needs its connection before Localizar opens it.
        Try
            ' Verifica a permissão para o form em questão
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            ' CRIA AS DICAS DOS BOTÕES DA BARRA DE MENUS
            Call Dicas_BarraMenu(Me, bar_Menu)

            ' Carrega imagens
            Call Carrega_Imagens()

            ' CARREGA PROPRIEDADES NO FORMULÁRIO E NO TXTFOCO
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With Tb_DadosAdicionais
                ' The header must be copied before the lookup, because Codigo_Pesquisado is then
                ' set from lbl_ID, which Carrega_Dados_Cabecalho has just filled.
                .ActiveConnection = ConexaoBd.CnBanco ' Grid de Pesquisa
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Carrega Dados do Cabeçalho
            Call Carrega_Dados_Cabecalho()

            ' Baseia o código pesquisado no código pai do formulário
            Codigo_Pesquisado = lbl_ID.Text
            Call Localizar()
            ' Localizar ends in edit mode, so the "before" image for the change log is taken here.
            Vetor_Dados_Anterior = Carrega_Vetor_Dados_Tela(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Dados_Adicionais_FormClosing(ByVal sender As Object,
                                                                    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                                                        Handles Me.FormClosing
        Try
            ' Only users with the alter permission are asked about unsaved changes. A disabled
            ' Editar button means edit mode. After a successful Gravar, Controla_Botoes(4)
            ' re-enables Editar, so the close that Gravar triggers does not ask again. For these
            ' users e.Cancel is finally set from Verifica_ErrorProvider, overriding a Yes or No
            ' answer.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' TESTA SE FOI COLOCADO EM MODO DE EDIÇÃO
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) &
                                        "Salvar Registro?",
                                        (MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3),
                                        My.Application.Info.Title)
                        Case vbCancel
                            ' Cancel the event and return.  
                            e.Cancel = True

                            Exit Sub
                        Case vbYes
                            ' Gravar itself closes the form after saving, so this close request is
                            ' nested inside another one.
                            Call Gravar(0)
                        Case vbNo
                            ' LIMPA O ERRORPROVIDER
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form is disposed directly
                                ' after the user declines to save.
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' LIMPA O ERRORPROVIDER
                frm_Principal.ErrorProvider.Clear()

                ' TESTA SE O ERRORPROVIDER CONTÉM ERROS
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Dados_Adicionais_Shown(ByVal sender As Object,
                                                              ByVal e As System.EventArgs) Handles Me.Shown
        ' MAXIMIZA O FORM DENTRO DO PAI
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub txt_Cod_Item_OC_GotFocus(ByVal sender As Object,
                                         ByVal e As System.EventArgs) Handles txt_Cod_Item_OC.GotFocus
        ' Shows the field's description while the box has focus; SemFocus in LostFocus undoes
        ' this.
        Call ComFocus(Me, txt_Cod_Item_OC, "Código do Item da Ordem de Compra.", 0)
    End Sub

    Private Sub txt_Cod_Item_OC_KeyPress(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                            Handles txt_Cod_Item_OC.KeyPress
        ' Each key is passed by its character code through Numeros, and the returned code replaces
        ' the typed character, which keeps the box numeric before Gravar tests it with IsNumeric.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cod_Item_OC_LostFocus(ByVal sender As Object,
                                          ByVal e As System.EventArgs) Handles txt_Cod_Item_OC.LostFocus
        Call SemFocus(Me, txt_Cod_Item_OC, 1)
    End Sub

    ' Verifica o log de alterações
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object,
                                               ByVal e As System.EventArgs) _
                                                   Handles btn_Historico_Alteracoes.Click
        ' Verifica se o campo na tela é numérico
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Nome tells the change-log search which form's history to show, so it must be set
            ' before the search opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_NroPedidoCompra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NroPedidoCompra.GotFocus
        ' Same focus hint handling as the order item box, with the purchase order description.
        Call ComFocus(Me, Me.txt_NroPedidoCompra, "Número do Pedido de Compra.", 0)
    End Sub

    Private Sub txt_NroPedidoCompra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NroPedidoCompra.KeyPress
        ' Each typed character is replaced by the result of Letras; the pedido number is saved as
        ' text, with no numeric check in Gravar.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NroPedidoCompra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NroPedidoCompra.LostFocus
        ' Restores the box's appearance when it loses focus; Gravar forces this by sending TAB
        ' before it reads the fields.
        Call SemFocus(Me, Me.txt_NroPedidoCompra, 1)
    End Sub

#End Region

End Class
