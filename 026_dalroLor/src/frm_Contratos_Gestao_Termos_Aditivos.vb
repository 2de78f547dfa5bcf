' Edits the amendment rows that belong to the contract currently open in frm_Contratos_Gestao,
' each row holding the contract number, a running item number, a referenced contract code and an
' optional note. Localizar reads one row from the SEL_ view into the fields, Gravar writes through
' the shared recordset TbOrdem_ServicoItens, and Carrega_Grid_Itens rebinds the grid from a fresh
' DataSet. The new, edit, delete, print, save, cancel, info and exit buttons only send their
' shortcut key, so those actions all run through the form's KeyDown handler. Controla_Botoes moves
' the screen between new (1), edit (3) and view (4) states using the permission row that Load puts
' in TbPermissoes, so that row must be loaded before any other method reads it. The global
' Codigo_Pesquisado carries the wanted item number into Localizar, which sets it back to zero
' after querying.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.Classes


Public Class frm_Contratos_Gestao_Termos_Aditivos
    ''' <summary>
    ''' Read and write recordset for the current row. Localizar reopens it on the SEL_ view, and
    ''' Gravar opens it on the table only when it is closed, so after a Localizar the save edits the
    ''' row that Localizar left open.
    ''' </summary>
    Dim TbOrdem_ServicoItens As Recordset = New Recordset
    Dim TbOrdem_Servico_Total As Recordset = New Recordset
    ''' <summary>
    ''' Holds this user's permission row for this form. The X_INCLUIR, X_ALTERAR and X_EXCLUIR flags
    ''' are read by Controla_Botoes, Relatorio and FormClosing, so it must be open before any of
    ''' them runs.
    ''' </summary>
    Dim TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Grid row index recorded on double-click. Excluir lowers it by one after a delete, and
    ''' Carrega_Grid_Itens reselects it only when it is above zero.
    ''' </summary>
    Dim Linha_Atual As Int32
    ''' <summary>
    ''' Decimal-place settings loaded by Carrega_Configuracoes_Filial. They fall back to 2 when no
    ''' branch row exists and stay at 0 when a column holds a non-numeric value.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' Snapshots of the screen values used for the change log. A length of 1 means no baseline
    ''' exists yet. Controla_Botoes(1) shrinks both back to that size, and Controla_Botoes(4) logs
    ''' differences only when the previous snapshot is longer.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Loads the permission row by form name and user code. When include, delete and alter are all
    ''' false, it appends a read-only marker to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the blocking query runs.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                    "WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, 0, TbPermissoes, Sql)

                Sql = String.Empty

                If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And
                    TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And
                    TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes each toolbar image from a fixed position in the main form's ImageList. If a position
    ''' does not exist, the error goes to Trata_Erros and every button after it keeps no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            With frm_Principal
                bar_Menu.ImageList = .img_Menus
                btn_Novo.Image = .img_Menus.Images.Item(0)
                btn_Editar.Image = .img_Menus.Images.Item(1)
                btn_Excluir.Image = .img_Menus.Images.Item(2)
                btn_Imprimir.Image = .img_Menus.Images.Item(4)
                btn_Salvar.Image = .img_Menus.Images.Item(5)
                btn_Cancelar.Image = .img_Menus.Images.Item(6)
                btn_Ajuda.Image = .img_Menus.Images.Item(7)
                btn_Informacao.Image = .img_Menus.Images.Item(8)
                btn_Sair.Image = .img_Menus.Images.Item(9)
                btn_Serie.Image = .img_Menus.Images.Item(10)
                btn_Historico_Alteracoes.Image = .img_Menus.Images.Item(96)
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets buttons and field editability for a screen state: 1 for a new entry, 3 for edit, 4 for
    ''' view after a read. Any other value only updates the status text. When the user has none of
    ''' the three permissions, the form is read-only whatever the state. A disabled btn_Editar is
    ''' what other methods treat as "editing in progress".
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            With TbPermissoes
                If .Fields.Item("X_INCLUIR").Value = False And .Fields.Item("X_EXCLUIR").Value = False And
                   .Fields.Item("X_ALTERAR").Value = False Then
                    ' Read-only users get the fields locked with argument 2 and all data buttons
                    ' off, whatever Comando asked for.
                    Call Habilita_Campo(2, Me)
                    btn_Novo.Enabled = False
                    btn_Salvar.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False
                Else

                    Select Case Comando
                        Case 1
                            If .Fields.Item("X_INCLUIR").Value = True Then
                                Call Habilita_Campo(1, Me)
                                btn_Salvar.Enabled = True
                                btn_Excluir.Enabled = True
                            Else
                                Call Habilita_Campo(2, Me)
                                btn_Salvar.Enabled = False
                                btn_Excluir.Enabled = False
                            End If

                            ' Clearing both snapshots keeps the next view state from logging the
                            ' new record against values from a previous one. That state just
                            ' stores the baseline.
                            ReDim Vetor_Dados_Atual(0)
                            ReDim Vetor_Dados_Anterior(0)
                            btn_Novo.Enabled = False
                            btn_Editar.Enabled = False
                            btn_Cancelar.Enabled = True

                            If txt_Equipamento.Enabled = True Then
                                txt_Equipamento.Focus()
                            End If
                            lbl_Equipamento.Text = ""

                            ' A new row must carry the parent contract, so the header is refreshed
                            ' from the parent form here.
                            Call Carrega_Dados_Cabecalho()

                            frm_Principal.ErrorProvider.Clear()

                        ' Without X_ALTERAR this case changes nothing, so the buttons stay as the
                        ' view state left them.
                        Case 3
                            If .Fields.Item("X_ALTERAR").Value = True Then
                                Call Habilita_Campo(1, Me)
                                btn_Salvar.Enabled = True
                                btn_Editar.Enabled = False
                                If .Fields.Item("X_EXCLUIR").Value = True Then
                                    btn_Excluir.Enabled = True
                                Else
                                    btn_Excluir.Enabled = False
                                End If
                                btn_Cancelar.Enabled = True
                            End If

                        Case 4
                            Call Habilita_Campo(2, Me)
                            If .Fields.Item("X_INCLUIR").Value = True Then
                                btn_Novo.Enabled = True
                            Else
                                btn_Novo.Enabled = False
                            End If
                            btn_Salvar.Enabled = False
                            If .Fields.Item("X_ALTERAR").Value = True Then
                                btn_Editar.Enabled = True
                            Else
                                btn_Editar.Enabled = False
                            End If
                            btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = False
                            frm_Principal.ErrorProvider.Clear()

                            ' The order matters. The current snapshot is taken first, the
                            ' difference is logged against the previous one only when a real
                            ' baseline exists (Length > 1), and then the current snapshot becomes
                            ' the new baseline. Example: after Novo, Anterior has length 1, so the
                            ' first view only stores the baseline. A later save followed by
                            ' Localizar logs the changes.
                            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                            If Vetor_Dados_Anterior.Length > 1 Then
                                Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                            End If
                            Vetor_Dados_Anterior = Vetor_Dados_Atual

                    End Select
                End If

            End With

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the records of the current contract. An unsaved new record is saved first, and if
    ''' lbl_ID is still not numeric afterwards (the save failed validation), no report is made. A
    ''' saved record being edited (Editar disabled) offers a save prompt only to users with
    ''' X_ALTERAR.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, MsgBoxStyle), My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Val reads the leading number of the text, so "12" gives 12 and an empty contract
            ' field gives 0.
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO.CD_CONTRATO} = " & Val(ed_Contrato.Text)
            Call Centra_Relatorio("rel_NotaFiscal_Entrada.lay", "DADOS DA NOTA FISCAL DE ENTRADA.",
                                  "Relatório de Nota Fiscal de Entrada", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Guarded by the button state, so the edit shortcut does nothing while btn_Editar is disabled,
    ''' for example during a new entry or for users without X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)
            If txt_Equipamento.Enabled = True Then
                txt_Equipamento.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, edits are discarded by reloading the row from the database by its item
    ''' number. ed_Item always holds that number once Localizar has shown the row. An unsaved entry
    ''' is simply cleared back to the new state.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the shown row by contract and item, renumbers the rest, reloads the grid and starts
    ''' a new entry. For an unsaved entry, it only confirms and clears. The No button is the default
    ''' in both prompts.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Item de Entrada : " & lbl_Equipamento.Text & "?",
                            CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                ' The row is keyed by contract and item together, both taken through Val.
                Call Deleta_Dados("TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS", "(CD_CONTRATO = " & Val(ed_Contrato.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Keeps the selection near the removed row. Deleting grid row 3 reselects row 2.
                ' Deleting row 0 gives -1, and Carrega_Grid_Itens then skips reselection.
                Linha_Atual = Linha_Atual - 1
                ' Closes the gap left in the item numbers before the grid is reloaded, so the grid
                ' shows 1..n again.
                Call Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?",
                            CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Call Carrega_Grid_Itens()

            ' Comando 2 makes Novo close the current recordset, so the next Gravar reopens it on
            ' the table instead of reusing the deleted row's cursor.
            Call Novo(2)
            If txt_Equipamento.Enabled = True Then
                txt_Equipamento.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the screen into the table. The steps are: leave the current field so it validates,
    ''' check the error marks, open a recordset if none is open, append or edit, write, then reload
    ''' the row and the grid. Nothing is written while any field carries an error mark.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Moves focus off the current field so its Validating handler runs and sets or clears
            ' its error mark. The DoEvents below processes that key before the error check.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' An empty or non-numeric referenced code is marked here. txt_Equipamento_Validating
            ' clears the mark for non-numeric text, so this check is what blocks a blank code.
            If IsNumeric(txt_Equipamento.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento,
                         "Código do Equipamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Call Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Equipamento, "CD_CONTRATO_ADITIVO", dgv_Detalhamento, False)

            ' Any field still carrying an error stops the save, and the focus moves to the first
            ' marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Sql As String = ""

            With TbOrdem_ServicoItens
                ' The recordset is opened only when closed (State 0). The contract 0 filter gives
                ' an updatable table recordset to append to.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS " & _
                          "WHERE (CD_CONTRATO = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    Sql = String.Empty
                End If

                ' A new row gets its creator and the next item number for the parent contract
                ' before the common fields are written. CD_ITEM is taken from ed_Item just below.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario

                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS", "CD_CONTRATO = " & frm_Contratos_Gestao.lbl_Cod.Text)
                End If

                .Fields.Item("CD_CONTRATO").Value = ed_Contrato.Text
                .Fields.Item("CD_ITEM").Value = ed_Item.Text
                .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields.Item("CD_CONTRATO_ADITIVO").Value = txt_Equipamento.Text
                ' A note that is blank or only spaces is stored as NULL rather than as an empty
                ' string.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields.Item("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields.Item("DS_OBS").Value = DBNull.Value
                End If

                ' The update time comes from the database server rather than the client clock.
                .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, lbl_ID takes the new identity value. Both branches then reload the
            ' row by item number, so the screen shows the stored values and the view-only columns
            ' such as the logins.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS")
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()

            ' When the global X_Novo_Registro_Item is set, the new-record shortcut is sent, so the
            ' form goes straight to a fresh entry after each save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Discards a pending AddNew or edit so the shared recordset is not left mid-edit for
            ' the next save. This only runs when it is open and on a row.
            If TbOrdem_ServicoItens.State = 1 AndAlso Not TbOrdem_ServicoItens.BOF AndAlso Not TbOrdem_ServicoItens.EOF Then TbOrdem_ServicoItens.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one row of the parent contract by the item number in Codigo_Pesquisado, then switches
    ''' to the view state. Zero means nothing to load. The value is reset to zero right after the
    ''' query, so a later call will not reuse it.
    ''' </summary>
    Private Sub Localizar()
        Try

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Sql As String

            With TbOrdem_ServicoItens
                ' Closed first because the recordset may still be open on the table from Gravar,
                ' and Open would fail on an open recordset.
                If .State = 1 Then
                    .Close()
                End If
                Sql = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_TERMOS_ADITIVOS " & _
                      "WHERE (CD_CONTRATO = " & frm_Contratos_Gestao.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' No matching row leaves the cleared fields in view state.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it holds a usable value, so a NULL column leaves
                ' its control as Type_Cast left it.
                If IsNumeric(.Fields.Item("CD_ID").Value) Then
                    lbl_ID.Text = .Fields.Item("CD_ID").Value
                End If

                If IsNumeric(.Fields.Item("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields.Item("CD_ITEM").Value
                End If

                If IsNumeric(.Fields.Item("CD_CONTRATO_ADITIVO").Value) Then
                    txt_Equipamento.Text = .Fields.Item("CD_CONTRATO_ADITIVO").Value
                End If

                If IsDBNull(.Fields.Item("DS_OBS").Value) = False Then
                    txt_OBS.Text = .Fields.Item("DS_OBS").Value
                End If

                If IsDate(.Fields.Item("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields.Item("DT_CADASTRO").Value
                End If

                If IsDate(.Fields.Item("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields.Item("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields.Item("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields.Item("DS_LOGIN").Value
                End If

                If IsDBNull(.Fields.Item("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields.Item("DS_LOGINAT").Value
                End If

                If IsDBNull(.Fields.Item("DS_SERVICO").Value) = False Then
                    lbl_Equipamento.Text = .Fields.Item("DS_SERVICO").Value
                End If

            End With

            ' The header is reloaded from the parent form after the row, and then the view state
            ' runs its change-log step in Controla_Botoes.
            Call Carrega_Dados_Cabecalho()


            Call Controla_Botoes(4)
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new entry. Comando 0 is a user request: it does nothing unless btn_Novo is enabled,
    ''' and it offers to save when editing is in progress. Comando 2 comes from Excluir. Any value
    ''' ends with the fields cleared and the new state set.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()


            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?",
                        CType(MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Closing matters because Gravar only opens the recordset when it is closed. Without
            ' this, the next save would reuse the recordset of the deleted row.
            If Comando = 2 Then
                If TbOrdem_ServicoItens.State = 1 Then
                    TbOrdem_ServicoItens.Close()
                End If
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the contract number and entity from frm_Contratos_Gestao, so that form must be loaded
    ''' while this one is used.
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
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a new DataSet holding all rows of the current contract, ordered by item,
    ''' and reselects Linha_Atual when it is above zero. Linha_Atual must then be below the row
    ''' count.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds_Itens As New DataSet
            Dim Bds_Itens As New BindingSource
            Dim Sql As String = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_TERMOS_ADITIVOS " & _
                                "WHERE (CD_CONTRATO = " & Val(ed_Contrato.Text) & ") " & _
                                "ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Sql, Ds_Itens, "TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS", 0)

            Bds_Itens.DataSource = Ds_Itens
            Bds_Itens.DataMember = Ds_Itens.Tables.Item("TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS").TableName

            dgv_Detalhamento.DataSource = Bds_Itens

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    ' Row 0 is deselected first because binding selects it by default, and the
                    ' remembered row would otherwise show as a second selection.
                    dgv_Detalhamento.Rows.Item(0).Selected = False
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)

            Sql = String.Empty

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the contract's items to 1..n in their current order. A client-side copy is read
    ''' ascending, and one UPDATE per row sets its item to its position. Example: items 1, 3, 4
    ''' become 1, 2, 3. Each new number is at most the old one, and the numbers below it were
    ''' already moved, so no two rows share a number during the loop.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim Tb_Cadastro As New Recordset
            Dim Sql As String

            With Tb_Cadastro
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS " & _
                        "WHERE (CD_CONTRATO = " & Val(ed_Contrato.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, 0, Tb_Cadastro, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim Item As Integer
                    .MoveFirst()
                    Item = 1
                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS" & " SET " &
                      "CD_ITEM = " & Item & " WHERE (CD_CONTRATO = " & Val(ed_Contrato.Text) & ") AND (CD_ITEM = " & .Fields.Item("CD_ITEM").Value & ")")

                        Item = Item + 1
                        .MoveNext()
                    Loop
                End If

                .Close()

            End With

            Tb_Cadastro = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centres two column headers by name, so those columns must exist in the grid.
    ''' AutoGenerateColumns is turned off afterwards so later bindings do not add columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns.Item("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item("CD_CONTRATO_ADITIVO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

#Region "Form"
    ''' <summary>
    ''' Closes the recordsets that are still open (State 1) and releases the form.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Termos_Aditivos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbOrdem_ServicoItens.State = 1 Then
                TbOrdem_ServicoItens.Close()
            End If
            TbOrdem_ServicoItens = Nothing

            If TbOrdem_Servico_Total.State = 1 Then
                TbOrdem_Servico_Total.Close()
            End If
            TbOrdem_Servico_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the action mapped to each configured shortcut key when Shift is not held. The toolbar
    ''' buttons send these same keys, so mouse and keyboard share one path.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Termos_Aditivos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And Not e.Shift Then
                e.Handled = False
                Call Novo(0)
                If txt_Equipamento.Enabled = True Then
                    txt_Equipamento.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And Not e.Shift Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And Not e.Shift Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And Not e.Shift Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And Not e.Shift Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And Not e.Shift Then
                e.Handled = False
                ' Focus is moved to txt_Equipamento before Cancelar so the reload or clear starts
                ' on the first field.
                If txt_Equipamento.Enabled = True Then
                    txt_Equipamento.Focus()
                End If
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And Not e.Shift Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO_TERMOS_ADITIVOS", "SEL_CONTRATOS_GESTAO_TERMOS_ADITIVOS")

            ElseIf e.KeyCode = Cd_Sair And Not e.Shift Then
                e.Handled = False
                Me.Close()

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key pressed in the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Termos_Aditivos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opened this form with frm_Nome "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, it only loads that row and returns, skipping header alignment, the grid
    ''' load and maximizing. Otherwise it prepares and fills the grid for the parent contract.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Termos_Aditivos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions load first because Novo(0) at the end reaches Controla_Botoes, which reads
    ''' TbPermissoes. Both recordsets get the connection and a client cursor before their first
    ''' Open, which is what lets Localizar rely on RecordCount.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Termos_Aditivos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter permission are asked about unsaved work, which is detected by
    ''' btn_Editar being disabled. Cancel is the default button and keeps the form open. Yes saves.
    ''' No drops the error marks and disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Termos_Aditivos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & vbCr &
                                    "Salvar Registro?",
                                        CType(MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, MsgBoxStyle),
                                        My.Application.Info.Title)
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
                ' Closing is cancelled while any field still has an error mark, so a save that
                ' failed validation keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botões Menu"
    ''' <summary>
    ''' Sends the shortcut key instead of calling Novo, so the click follows the same KeyDown path
    ''' as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "DataGrid"
    ''' <summary>
    ''' Double-clicking a row loads it. The item number goes to Localizar, and the row index is kept
    ''' so the grid can reselect it after a reload.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Cadastros"
    ''' <summary>
    ''' Reads the decimal-place settings for the current company and branch. When no row exists,
    ''' both default to 2. A non-numeric column leaves its field unchanged.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Tabela As New Recordset
            Dim Sql As String


            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO " & _
                        "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                        "WHERE CD_FILIAL = " & Codigo_Filial & " AND " & _
                        "CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, 0, Tabela, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields.Item("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields.Item("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If
                    If IsNumeric(.Fields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
                .Close()
            End With

            Tabela = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Only Enter without Ctrl as the sole modifier asks to save, with No as the default.
    ''' Ctrl+Enter passes through to the text box.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.Modifiers = Keys.Control Or e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If

        If MsgBox("Confirma Gravar o Item?",
        CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = vbYes Then
            Call Gravar(0)
        End If
    End Sub

    ''' <summary>
    ''' The change history is only offered for a saved row. frm_Nome tells the log search which form
    ''' called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_Equipamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.GotFocus
        Call ComFocus(Me, txt_Equipamento, "Código do Equipamento.", 0)
    End Sub

    Private Sub txt_Equipamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.LostFocus
        Call SemFocus(Me, txt_Equipamento, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by what Numeros returns for its code.
    ''' </summary>
    Private Sub txt_Equipamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key configured in Cd_Campo_Pesq opens the same search as the button beside the
    ''' field.
    ''' </summary>
    Private Sub txt_Equipamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Equipamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Equipamento_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the typed code against SEL_CONTRATOS_GESTAO and shows its DS_SERVICO. An unknown
    ''' numeric code marks the field and cancels validation, which keeps focus in it. Text equal to
    ''' the global txt_DescCampo is skipped. Non-numeric text clears the label and the mark, leaving
    ''' the blank check to Gravar.
    ''' </summary>
    Private Sub txt_Equipamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Equipamento.Validating
        Try

            If txt_Equipamento.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Equipamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contrato."
                Application.DoEvents()

                Dim Tabela As New Recordset
                Dim Sql As String = ""

                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_SERVICO FROM DBO.SEL_CONTRATOS_GESTAO WHERE CD_CONTRATO = " & Val(txt_Equipamento.Text)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, 0, Tabela, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Equipamento.Text = .Fields.Item("DS_SERVICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Tabela = Nothing

            Else
                lbl_Equipamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the contract search. frm_Nome is set to this form's name so the search knows which
    ''' screen called it.
    ''' </summary>
    Private Sub btn_Equipamento_Click(sender As Object, e As EventArgs) Handles btn_Equipamento.Click
        Try

            frm_Nome = Name
            Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Name, Nothing)
        End Try
    End Sub

#End Region

End Class
