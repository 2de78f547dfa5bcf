' Edits the sales-commission entries, each a seller code, a percentage and a note, that belong to
' one item of one billing note, keyed by CD_LANCAMENTO, CD_ITEM_VENDA and CD_ITEM. The header
' values are copied from frm_Notas_Faturamento and frm_Notas_Faturamento_Itens, so both must
' already hold a loaded record. Toolbar buttons only send hotkeys, and the form's KeyDown handler
' routes those keys to Novo, Gravar, Alterar, Excluir, Cancelar and Relatorio. Load reads the
' user's permissions into TbPermissoes and starts a blank entry. Shown then loads the grid and
' count, or opens one entry through Localizar. Controla_Botoes sets field and button state from
' those permissions for each mode.
Imports ADODB
Imports System.ComponentModel
Public Class frm_Notas_Faturamento_Itens_Comissao
    ''' <summary>
    ''' Recordset for the single entry on screen. Localizar opens it on the view filtered to one
    ''' entry. Gravar opens it on an always-empty table query when it is closed, so that AddNew has
    ''' a target. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbComissaoItens As Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Count query for the note, built once by Carrega_Totais_Itens and only requeried after that.
    ''' </summary>
    Dim TbComissao_Total As Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Permission row filled in Load by Get_Permissao_Usuario. Controla_Botoes, Relatorio and
    ''' FormClosing read its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields, so it must be open before
    ''' any of them runs.
    ''' </summary>
    Dim TbPermissoes As Recordset = New ADODB.RecordsetClass
    Dim Linha_Atual As Integer     'Controla a linha atual do grid para reposicionar o cursor do usuário
    ''' <summary>
    ''' Screen snapshots from Carrega_Vetor_Dados_Tela, compared by Grava_Vetor_Dados_Tela when an
    ''' entry is reloaded. The one-element size set here and in Controla_Botoes(1) marks "no earlier
    ''' snapshot yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form's name and the current user. When insert, delete
    ''' and alter are all False, it appends a read-only suffix to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" _
                & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = ""

                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes each toolbar icon by position from the main form's shared image list. Reordering that
    ''' list changes the icons shown here.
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
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new blank entry, 3 enters edit mode and 4 is the resting state after a
    ''' load, save or cancel. A user with none of the three permissions always gets the locked
    ''' layout, whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Desabilitar
                        ' For a new entry, saving depends only on insert permission. Delete is
                        ' enabled here because Excluir, for an entry with no ID, asks whether to
                        ' cancel the new entry.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Reset to one element so that the Length > 1 test in case 4 fails on the
                        ' first reload after this entry is first saved. No change log is written
                        ' for a brand-new entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If Me.txt_Vendedor.Enabled = True Then
                            Me.txt_Vendedor.Focus()
                        End If

                        Call Formata_Campos()
                        dalroLor.frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar
                        ' Without alter permission nothing changes here, and the buttons stay as
                        ' case 4 left them.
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

                    Case 4 'Gravar / Cancelar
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
                        dalroLor.frm_Principal.ErrorProvider.Clear()

                        ' Example: save a new entry, and Localizar calls case 4, which takes
                        ' snapshot A while Anterior still has one element, so nothing is logged
                        ' and Anterior becomes A. Edit and save again, and snapshot B is compared
                        ' with A and written to the change log.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Arrays are reference types, so both fields point at the same array until
                        ' the next snapshot replaces Vetor_Dados_Atual.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An entry with no numeric ID is saved first. If validation stops that save, lbl_ID stays
    ''' non-numeric and no report is opened.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    Return
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' A disabled Edit button means the form is in new or edit mode. Only users who may
                ' alter are offered a save before printing.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter goes through the shared Ds_Formula_Relatorio variable and uses the
            ' current CD_LANCAMENTO. Centra_Relatorio is called after it is set.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_LANCAMENTO} = " & CLng(Me.ed_Lancamento.Text)
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' KeyDown calls this whatever the permissions are. The Edit button's state, set by
    ''' Controla_Botoes, is the only guard here.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If Me.txt_Vendedor.Enabled = True Then
                Me.txt_Vendedor.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved entry, edits are discarded by reloading it from the database by its CD_ITEM. An
    ''' unsaved entry is reset and put back into new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_ID.Text) Then
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the Delete button is enabled. For a saved entry it deletes by the three-part
    ''' key. For an unsaved one it only confirms that the new entry should be dropped.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Comissão do Vendedor : " & Me.lbl_Vendedor.Text & "?",
                   MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    Call Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", "(CD_LANCAMENTO = " & CLng(Me.ed_Lancamento.Text) & ") AND " &
                                      "(CD_ITEM_VENDA = " & Me.lab_NrItem_Venda.Text & ") AND " &
                                      "(CD_ITEM = " & CLng(Me.ed_Item.Text) & ")")
                    ' Moves the grid selection up one row after the deletion. Example: deleting
                    ' the row at index 2 gives Linha_Atual 1. Deleting index 0 gives -1, and
                    ' Carrega_Grid_Itens only reselects when the value is above 0.
                    Linha_Atual = Linha_Atual - 1
                End If

                ' Renumbers the remaining entries of this sale item so their CD_ITEM values run 1,
                ' 2, 3 with no gap.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Refreshes the count and grid, then Novo(2) closes the entry recordset and starts a
            ' blank entry.
            Call Carrega_Totais_Itens()
            Call Novo(2)

            If Me.txt_Vendedor.Enabled = True Then
                Me.txt_Vendedor.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when Save is enabled. The order is: format the fields, validate them, write the
    ''' record, reload it through Localizar, then refresh the count and grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Me.btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The queued Tab moves focus off the current field. The DoEvents below lets its
            ' Validating handler run before the required-field checks.
            Call SendKeys.Send("{TAB}")
            Call Formata_Campos()

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(Me.txt_Vendedor.Text) Then
                Call Provider_Erro(dalroLor.frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Formata_Campos has just replaced non-numeric text with 0, so this comparison
            ' converts a numeric string. Example: "0.00" fails the check, "5.00" passes.
            If Me.txt_PrComissao.Text <= 0 Then
                Call Provider_Erro(dalroLor.frm_Principal.ErrorProvider, Me.txt_PrComissao, "O Percental de Comissão deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Errors set earlier by the fields' Validating handlers also count here, not just the
            ' two checks above.
            If Verifica_ErrorProvider(Me, dalroLor.frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(dalroLor.frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            Dim Sql As String

            With TbComissaoItens
                ' The CD_ID = 0 query only opens the recordset for AddNew. When Localizar left it
                ' open on an existing entry, that row is updated in place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE (CD_ID = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Sql = ""
                End If

                ' A non-numeric ID means a new entry: a row is added and CD_ITEM comes from
                ' Busca_MaxItem, whose filter here names only CD_LANCAMENTO.
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", "CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                End If

                .Fields("CD_LANCAMENTO").Value = Me.ed_Lancamento.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text
                .Fields("CD_ITEM_VENDA").Value = Me.lab_NrItem_Venda.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_VENDEDOR").Value = Me.txt_Vendedor.Text
                ' The percentage text is in the "Standard" format from Formata_Campos. CDbl parses
                ' it with the current culture.
                .Fields("PR_COMISSAO").Value = CDbl(Me.txt_PrComissao.Text)

                If Trim(Me.txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = Me.txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = System.DBNull.Value
                End If

                ' The update timestamp is taken from the database server, not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, lbl_ID gets the new identity value. Both branches reload the entry
            ' through Localizar, which reopens TbComissaoItens on the view and calls
            ' Controla_Botoes(4).
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Me.lbl_ID.Text = Busca_Identity("TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES")
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When the shared X_Novo_Registro_Item flag is set, the New hotkey is queued so a
            ' blank entry follows each save.
            If X_Novo_Registro_Item = True Then
                System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. Pending AddNew or field changes are cancelled only when the
            ' recordset is open and on a record.
            If TbComissaoItens.State = 1 AndAlso Not TbComissaoItens.BOF AndAlso Not TbComissaoItens.EOF Then TbComissaoItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the CD_ITEM to find from the shared Codigo_Pesquisado. Zero means there is nothing to
    ''' find. The note number comes straight from frm_Notas_Faturamento.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Clears the controls first, so fields whose columns are null or non-numeric keep the
            ' cleared value instead of the previous entry's data.
            Call Type_Cast(Me)
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            Dim sql As String

            With TbComissaoItens
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & ") AND " &
                                                                                    "(CD_ITEM_VENDA = " & Me.lab_NrItem_Venda.Text & ") AND " &
                                                                                    "(CD_ITEM = " & CStr(Codigo_Pesquisado) & ")"

                .Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Reset right after the query so a later call, or another form, does not reuse the
                ' same code.
                Codigo_Pesquisado = 0
                sql = ""

                ' When no row matches, the form stays cleared but goes to the resting state 4.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_ID").Value) Then
                    Me.lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    Me.ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                    Me.txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                End If

                If IsNumeric(.Fields("PR_COMISSAO").Value) Then
                    Me.txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    Me.txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then
                    lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                End If
            End With

            ' The header and totals are reloaded here too, because the Shown handler skips the
            ' totals when the form opens directly on a record.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' State 4 also takes the screen snapshot that the next reload compares against for the
            ' change log.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the hotkey and from Load: it respects the New button and offers to save
    ''' an entry being edited. Comando 2 comes from Excluir and closes the entry recordset, so the
    ''' next Gravar opens the empty query.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                If TbComissaoItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbComissaoItens.Close()
                End If
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies note and item data from the two parent forms. A date or item text they hold that
    ''' cannot convert raises, and Trata_Erros reports it.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Me.ed_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
            Me.lab_Cliente.Text = frm_Notas_Faturamento.lbl_Cliente.Text
            Me.ed_DtEmissao.Text = Format(CDate(frm_Notas_Faturamento.txt_DtEmissao.Text), "dd/MM/yyyy")
            Me.ed_Usuario.Text = frm_Notas_Faturamento_Itens.lbl_Usuario.Text
            Me.lab_Produto.Text = frm_Notas_Faturamento_Itens.txt_Produto.Text & " - " & frm_Notas_Faturamento_Itens.lbl_Produto.Text
            ' Example: item "12" becomes "0000012". The leading zeros are harmless where this text
            ' is used as a number in SQL filters, because CD_ITEM_VENDA = 0000012 is read as 12.
            Me.lab_NrItem_Venda.Text = Format(CDbl(frm_Notas_Faturamento_Itens.ed_Item.Text), "0000000")
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the number of commission rows for the whole note, not just this sale item, then
    ''' reloads the grid.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            System.Windows.Forms.Application.DoEvents()

            ' The query is built and opened only while the recordset has no Source yet. Later
            ' calls just Requery it with the same note number.
            If TbComissao_Total.Source = "" Then
                With TbComissao_Total
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then
                        .Close()
                    End If

                    ' The count is aliased PR_COMISSAO and is read under that name below.
                    Dim sql As String = "SELECT ISNULL(COUNT(*),0) AS PR_COMISSAO FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbComissao_Total, sql)
                    sql = ""
                End With
            End If

            With TbComissao_Total
                .Requery()

                ed_TotalQuantidade.Text = .Fields("PR_COMISSAO").Value
            End With

            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Text that is not numeric becomes 0, then every value gets the "Standard" format. Example:
    ''' 1234.5 shows as "1,234.50" under an English culture, and a count of 3 shows as "3.00".
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_PrComissao.Text) Then
                txt_PrComissao.Text = 0
            End If

            If Not IsNumeric(ed_TotalQuantidade.Text) Then
                ed_TotalQuantidade.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then
                ed_TotalVl_Produtos.Text = 0
            End If

            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh DataSet on each call and binds the grid to this note's and sale item's
    ''' entries, ordered by CD_ITEM.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New DataSet
            Dim BSource As New BindingSource
            Dim Sql As String

            'Define a instrução SQL
            Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE (CD_LANCAMENTO = " & CLng(Me.ed_Lancamento.Text) & ") AND " &
                                                                                "(CD_ITEM_VENDA = " & Me.lab_NrItem_Venda.Text & ") " &
                                                                                "ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)

            '   Chamada da Procedure que carrega um DataSet
            Call Set_Data_Pesquisa(Sql, ds, "SEL_NOTAS_FATURAMENTO_ITENS_COMISSOES", 0)

            '   Atribui o DataSet ao BindingSource
            BSource.DataSource = ds

            '   Define as propriedades da Tabela 
            BSource.DataMember = ds.Tables("SEL_NOTAS_FATURAMENTO_ITENS_COMISSOES").TableName

            '   Define a origem dos dados do Grid
            dgv_Detalhamento.DataSource = BSource

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is selected by default after binding. It is deselected and the remembered
                ' row is selected only when Linha_Atual is above 0.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)
            Sql = ""
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers this sale item's entries in CD_ITEM order. Example: 1, 3, 4 become 1, 2, 3.
    ''' Because rows are handled in ascending order and no new number is larger than the old one,
    ''' each target number is already free.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAtualizacao_Iiens As New ADODB.Recordset
            Dim Sql As String

            With TbAtualizacao_Iiens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE (CD_LANCAMENTO = " & CLng(Me.ed_Lancamento.Text) & ") AND " &
                      "(CD_ITEM_VENDA = " & Me.lab_NrItem_Venda.Text & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAtualizacao_Iiens, Sql)
                Sql = ""

                ' The loop reads CD_ITEM from the client-side copy opened before any UPDATE, so
                ' the renumbering does not change the values being iterated.
                If .RecordCount > 0 Then
                    Dim Vl_Item As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES SET CD_ITEM = " & CStr(Vl_Item) & " WHERE (CD_LANCAMENTO = " & CLng(Me.ed_Lancamento.Text) & ") AND " &
                                                  "(CD_ITEM_VENDA = " & Me.lab_NrItem_Venda.Text & ") AND " &
                                                  "(CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Vl_Item = Vl_Item + 1

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With
            TbAtualizacao_Iiens = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Header alignment is set by column position, so it depends on the column order of
    ''' SEL_NOTAS_FATURAMENTO_ITENS_COMISSOES.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the three recordsets held for the form's lifetime, drops the references and hands the
    ''' form to Libera_Form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Comissao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbComissaoItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbComissaoItens.Close()
            End If

            TbComissaoItens = Nothing

            If TbComissao_Total.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbComissao_Total.Close()
            End If

            TbComissao_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for all actions: toolbar buttons send these same keys. Only presses
    ''' without Shift are handled. There is no branch for Cd_Ajuda.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Comissao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                If Me.txt_Vendedor.Enabled = True Then
                    Me.txt_Vendedor.Focus()
                End If

                Call Novo(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                If Me.txt_Vendedor.Enabled = True Then
                    Me.txt_Vendedor.Focus()
                End If

                Call Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", "SEL_NOTAS_FATURAMENTO_ITENS_COMISSOES")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Call Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes every key press to Enter_Tab.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Comissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The shared frm_Nome tells which screen opened this one. Only the normal path maximizes the
    ''' window.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Comissao_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' When another screen opens this one to show a specific entry, the grid header
                    ' and the header data are set up before Localizar, which loads the totals itself.
                    If Codigo_Pesquisado > 0 Then
                        Call Alinha_Header()
                        Call Carrega_Dados_Cabecalho()
                        Call Me.Localizar()
                        Exit Sub
                    End If
            End Select

            ' Normal opening: align the grid header, copy the header data, then load the count and
            ' grid.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions must be loaded before Novo(0), because Novo reaches Controla_Botoes, which reads
    ''' TbPermissoes.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Comissao_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The connection and client cursor are set once here. Later opens and Requery calls
            ' rely on them.
            With TbComissaoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbComissao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For users who may alter, a disabled Edit button means unsaved changes may exist. Cancel
    ''' keeps the form open, Yes tries to save, and No discards.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Comissao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            ' Clearing the errors lets the final check below allow the close after
                            ' the user chooses No.
                            dalroLor.frm_Principal.ErrorProvider.Clear()

                            ' When the parent MDI window is closing, the form is disposed at once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                    End Select
                End If

                ' The close is cancelled while errors remain. Example: Yes with an empty seller
                ' code makes Gravar flag that field, so the form stays open.
                e.Cancel = Verifica_ErrorProvider(Me, dalroLor.frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its hotkey, so clicks and keyboard shortcuts both go through
    ''' KeyDown and its guards.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The information button maps to the Cd_InfoTab hotkey, which opens the table information for
    ''' the table and its view.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrComissao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.GotFocus
        Call ComFocus(Me, Me.txt_PrComissao, "Informa o Percentual de Comissão.", 0)
    End Sub

    Private Sub txt_PrComissao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.LostFocus
        Call SemFocus(Me, Me.txt_PrComissao, 1)
    End Sub

    Private Sub txt_PrComissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        ' The typed character is replaced by the code NumerosD returns, given the key and the
        ' active control's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Only clears the field's error when the value is positive. Setting the error for zero is left
    ''' to Gravar. The check is skipped when the text equals the shared txt_DescCampo.
    ''' </summary>
    Private Sub txt_PrComissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            If Me.txt_PrComissao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_PrComissao.Text) AndAlso Me.txt_PrComissao.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrComissao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the row index so the grid can reselect it after Localizar reloads the data.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

            Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, Me.txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, Me.txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' The typed character is replaced by the code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty code gets the required-field error. A numeric code is looked up among entities
    ''' flagged as sellers under the branch filter. Non-numeric text clears the seller name and gets
    ''' the required-field error.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If Me.txt_Vendedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Me.txt_Vendedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_Vendedor.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim TbPesquisa As New ADODB.Recordset
                Dim Sql As String

                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(Me.txt_Vendedor.Text) & " AND " &
                    "X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Nenhum Vendedor com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Keeps focus in the field until a valid seller code is typed.
                        e.Cancel = True

                    Else
                        Me.lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbPesquisa = Nothing

            Else
                Me.lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            ' frm_Nome is set to this form's name before the entity search opens.
            frm_Nome = Me.Name
            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        ' These shared values let frm_Vendedor open straight on the typed code, using the
        ' "CHAMOU_CADASTRO" path.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(Me.txt_Vendedor.Text) = True Then
            Codigo_Pesquisado = Me.txt_Vendedor.Text
        End If

        Call CentraMDIFilho_Modal(frm_Vendedor)

        ' After the modal window closes, validation runs again with a throwaway argument so the
        ' seller name refreshes. That argument's Cancel value is ignored.
        If IsNumeric(Me.txt_Vendedor.Text) = True Then
            Dim e2 As New CancelEventArgs()
            Call Me.txt_Vendedor_Validating(Me, e2)
            Me.txt_Vendedor.Focus()
        End If
    End Sub

    ''' <summary>
    ''' History is shown only for an entry that has been saved, that is, one with a numeric ID.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_ID.Text) = False Then
            Return
        End If

        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, Me.txt_OBS, "Observações", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, Me.txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter held with Control alone does nothing here. A plain Enter, or Enter with another
        ' modifier, asks whether to save.
        If e.Modifiers = Keys.Control Then
            Exit Sub
        End If

        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If

        If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Call Gravar(0)
        End If
    End Sub

End Class
