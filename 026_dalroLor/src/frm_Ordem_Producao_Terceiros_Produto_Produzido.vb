''' <summary>
''' Edits the list of products made under one third-party production order, whose header stays open
''' on frm_Ordem_Producao_Terceiros; order code, client, user, status and filial are all read from
''' that form's controls. Each row of TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO is keyed by
''' CD_ENTRADA plus a CD_ITEM kept in the sequence 1..n, and rows of
''' TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO point back to it through CD_ITEM_PRODUZIDO, so deletes and
''' renumbering always touch both tables. Toolbar buttons only replay shortcut keys through
''' SendKeys, so every action goes through the form's KeyDown handler into Novo, Gravar, Alterar,
''' Excluir, Cancelar or Relatorio. Localizar loads a row using the item number placed in the shared
''' Codigo_Pesquisado and then resets it to zero, and Controla_Botoes sets the screen mode from the
''' permission row in TbPermissoes. The Shown handler must run first, because it loads permissions,
''' decimal settings and recordset connections that every later step reads.
''' </summary>
Public Class frm_Ordem_Producao_Terceiros_Produto_Produzido


#Region "Variáveis Públicas"
    ''' <summary>
    ''' Recordset for the row being edited: Localizar opens it on the SEL view for one item, and
    ''' Gravar opens it on an empty table query when it is closed, so that AddNew inserts into the
    ''' base table.
    ''' </summary>
    Dim TbOrdemProducao_Produto As New ADODB.Recordset
    ''' <summary>
    ''' Single-value count query, opened on first use and rerun with Requery afterwards.
    ''' </summary>
    Dim TbOrdemProducao_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Shown by Get_Permissao_Usuario;
    ''' Controla_Botoes, Relatorio and FormClosing read X_INCLUIR, X_ALTERAR and X_EXCLUIR from it,
    ''' so those paths only work once Shown has run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index taken on double-click and lowered by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Starts True and keeps that value when the user table returns no row for the current user.
    ''' </summary>
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    ''' <summary>
    ''' Decimal count for quantities, loaded per filial; it picks the display mask in Formata_Campos
    ''' and the grid column format.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' When True, the quantity field accepts only digits (Numeros); when False, it accepts decimals
    ''' (NumerosD). It is recomputed each time a product is chosen.
    ''' </summary>
    Dim X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' Loaded from the system-wide configuration in Shown.
    ''' </summary>
    Dim X_Lote_Consumo_Igual_Lote_Produzido As Boolean = False
    ''' <summary>
    ''' Loaded in Shown; when True, product validation retries an empty search with linked
    ''' identification codes.
    ''' </summary>
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' Screen snapshot taken when a saved record is displayed (mode 4).
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot; history is written only when it holds more than one element, so resetting
    ''' it to a single element makes the next display become a new baseline instead of a logged
    ''' change.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
#End Region


#Region "Procedimentos do Sistema"
    ''' <summary>
    ''' Looks up this form's permission row for the current user and marks the window title as
    ''' read-only when the user has none of the include, delete or alter rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking query runs; the same
            ' pattern repeats throughout the form.
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Comando_SQL As String

                ' The permission view is filtered by the form's Name and the numeric user code, so
                ' renaming the form would change which permission row is read.
                Comando_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" &
                              Name & "') AND (CD_CODUSUARIO = " &
                              Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Comando_SQL)
                Comando_SQL = String.Empty


                ' If any one of the three flags is True, the title is left unchanged.
                If (.Fields("X_INCLUIR").Value = False And
                    .Fields("X_EXCLUIR").Value = False And
                    .Fields("X_ALTERAR").Value = False) Then

                    Text = Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Function
    ''' <summary>
    ''' Takes the toolbar icons by position from the main form's shared ImageList, so these indexes
    ''' must follow that list's order.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Sets field editability and button states for one screen mode: 1 for a new entry, 3 for
    ''' editing a saved row, 4 for viewing a saved row. Users with none of the three rights always
    ''' get locked fields and no Novo, Salvar, Editar or Excluir, whatever mode is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            With Me.TbPermissoes

                If (.Fields("X_INCLUIR").Value = False And
                    .Fields("X_EXCLUIR").Value = False And
                    .Fields("X_ALTERAR").Value = False) Then

                    Call Habilita_Campo(2, Me)

                    btn_Novo.Enabled = False
                    btn_Salvar.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False

                Else

                    ' A value other than 1, 3 or 4 falls through with nothing changed. In mode 3,
                    ' a user without X_ALTERAR also keeps the current state.
                    Select Case Comando
                        Case 1

                            ' A new entry is editable only with include rights. Excluir stays
                            ' enabled with Salvar because, on an unsaved entry, Excluir only asks
                            ' whether to discard it.
                            If .Fields("X_INCLUIR").Value = True Then

                                Call Habilita_Campo(1, Me)

                                btn_Salvar.Enabled = True
                                btn_Excluir.Enabled = True

                            Else

                                Call Habilita_Campo(2, Me)

                                btn_Salvar.Enabled = False
                                btn_Excluir.Enabled = False

                            End If

                            ' Resetting both snapshots means the first display of the next saved
                            ' row starts a baseline instead of being compared with the row shown
                            ' before.
                            ReDim Me.Vetor_Dados_Atual(0)
                            ReDim Me.Vetor_Dados_Anterior(0)

                            btn_Novo.Enabled = False
                            btn_Editar.Enabled = False
                            btn_Cancelar.Enabled = True

                            If txt_Produto.Enabled = True Then

                                txt_Produto.Focus()

                            End If

                            ' Formatting puts numeric text in empty fields, and the header reload
                            ' fills ed_Entrada, which Gravar and every query here use as the order
                            ' key.
                            Call Formata_Campos()
                            Call Carrega_Dados_Cabecalho()

                            frm_Principal.ErrorProvider.Clear()

                        Case 3

                            If .Fields("X_ALTERAR").Value = True Then

                                Call Habilita_Campo(1, Me)

                                btn_Salvar.Enabled = True
                                btn_Editar.Enabled = False

                                If .Fields("X_EXCLUIR").Value = True Then

                                    btn_Excluir.Enabled = True

                                Else

                                    btn_Excluir.Enabled = False

                                End If

                                btn_Cancelar.Enabled = True

                            End If

                        ' View mode: fields locked, Novo and Editar enabled by rights, and changes
                        ' logged.
                        Case 4

                            Call Habilita_Campo(2, Me)

                            If .Fields("X_INCLUIR").Value = True Then

                                btn_Novo.Enabled = True

                            Else

                                btn_Novo.Enabled = False

                            End If

                            btn_Salvar.Enabled = False

                            If .Fields("X_ALTERAR").Value = True Then

                                btn_Editar.Enabled = True

                            Else

                                btn_Editar.Enabled = False

                            End If

                            btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = False

                            frm_Principal.ErrorProvider.Clear()

                            ' Captures the screen as it is now. If a baseline already exists, the
                            ' difference is written to the change history for this row's ID, and
                            ' the current capture then becomes the baseline. For example, after
                            ' Gravar reloads the row, the saved values are compared with those
                            ' shown before the edit.
                            Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                            If Me.Vetor_Dados_Anterior.Length > 1 Then

                                Call Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", Me.lbl_ID.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)

                            End If

                            Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual

                    End Select

                End If

            End With

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Report shortcut. An unsaved entry is saved first, and the report is dropped if no ID comes
    ''' back. A saved row that is in edit mode (Editar disabled) is offered for saving when the user
    ''' may alter.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_ID.Text) Then

                Call Gravar(0)

                ' Gravar leaves lbl_ID non-numeric when validation fails or the insert throws, so
                ' this second test stops the report in those cases.
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub

            ElseIf (TbPermissoes!X_ALTERAR = True AndAlso
                    btn_Editar.Enabled = False) Then

                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If

            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Opens the print-settings form before the formula and report are set.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula is kept in a shared variable that is set before
            ' Centra_Relatorio is called; it filters by the order code in ed_Entrada.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_ENTRADA} = " & ed_Entrada.Text

            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Switches a displayed row into edit mode. It refuses when the parent order has status 2, when
    ''' Editar is already disabled (already editing, or no rights), or when
    ''' Verifica_Dias_Alterar_Dados rejects the registration date.
    ''' </summary>
    Private Sub Alterar()

        Dim Mens As String

        Try

            ' Status 2 on the parent order is the closed state named in the message; Novo and
            ' Shown test the same value.
            If frm_Ordem_Producao_Terceiros.ed_Status.Text = 2 Then

                Mens = "Atenção... Lançamento Nr. " & frm_Ordem_Producao_Terceiros.lbl_Cod.Text & " FINALIZADA OU FATURADA." & vbCr &
                       "IMPOSSÍVEL FAZER ALTERAÇÕES."

                MsgBox(Mens, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            ElseIf btn_Editar.Enabled = False Then

                Exit Sub

            ElseIf Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then

                Exit Sub

            End If

            ' Mode 3 enables fields only if the user has X_ALTERAR, so the focus call below is
            ' guarded by the field's Enabled state.
            Call Controla_Botoes(3)

            If txt_Produto.Enabled = True Then

                txt_Produto.Focus()

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Discards edits. A saved row is reloaded from the database by its item number, and an unsaved
    ''' entry is cleared and returned to new-entry mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then

                ' Localizar reads Codigo_Pesquisado, so the item number must be set before the
                ' call.
                Codigo_Pesquisado = CLng(ed_Item.Text)

                Call Localizar()

            Else

                Call Type_Cast(Me)

                Call Controla_Botoes(1)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the displayed item, or abandons an unsaved entry, then refreshes totals and grid and
    ''' opens a fresh entry with Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Dim Comando_SQL As String

        Try

            ' A disabled Excluir button also blocks the keyboard shortcut, because both paths end
            ' here.
            If btn_Excluir.Enabled = False Then

                Exit Sub

            Else

                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

            End If

            If IsNumeric(lbl_ID.Text) Then

                ' DefaultButton2 makes No the default, so pressing Enter by accident keeps the
                ' row.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                Else

                    Call Loading_Inicia(False)

                    ' Consumption rows go first. If items 1, 2, 3 existed and only the produced
                    ' row 2 were removed, Atualiza_Item would move item 3's consumption onto
                    ' number 2 next to the leftover rows of the deleted item.
                    Comando_SQL = "(CD_ENTRADA = " & ed_Entrada.Text & ") AND (CD_ITEM_PRODUZIDO = " & ed_Item.Text & ")"
                    Call Deleta_Dados("TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", Comando_SQL)

                    Comando_SQL = "(CD_ENTRADA = " & ed_Entrada.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")"
                    Call Deleta_Dados("TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", Comando_SQL)

                    Linha_Atual = Linha_Atual - 1

                    ' Closes the gap in CD_ITEM so the remaining items stay numbered 1..n; the
                    ' grid selection and the next MaxItem depend on this.
                    Call Atualiza_Item()

                End If

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If


            End If

            ' Runs for both the deleted and the abandoned case. Novo(2) skips the button and save
            ' prompts and closes the edit recordset.
            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Produto.Enabled = True Then

                txt_Produto.Focus()

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Validates, then inserts or updates the produced-item row. A non-numeric lbl_ID means insert,
    ''' and the row is then reloaded through Localizar so screen, grid, totals and history reflect
    ''' what was stored.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Dim Comando_SQL As String

        Try


            If btn_Salvar.Enabled = False Then

                Exit Sub

            Else

                ' The queued Tab is handled during the DoEvents below, so the Validating handler
                ' of the field that has focus runs before the checks read the fields.
                SendKeys.Send("{TAB}")

                frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                Application.DoEvents()

                If Not IsNumeric(txt_Produto.Text) Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

                ' Formata_Campos has already put numeric text in this field, so the comparison
                ' converts it to a number; zero or negative adds the error.
                If txt_NrQuantidade_Produzida.Text <= 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Produzida, "A Quantidade deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

                ' Runs before Verifica_ErrorProvider so that the one check below decides whether
                ' the save goes ahead.
                Call Verifica_Permite_Item_Duplicado(lbl_ID.Text, Me.txt_Produto, "CD_MATERIAL", Me.dgv_Detalhamento, False)

                ' Any control still carrying an error message stops the save and puts focus on the
                ' first flagged control.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                    Exit Sub

                End If

            End If

            ' Normalises the quantity text so that CDbl below gets a number.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbOrdemProducao_Produto

                ' State 0 means closed, as after Novo(2) or on first use. The filter CD_ENTRADA =
                ' 0 opens an empty, updatable, pessimistically locked set on the base table, used
                ' only for AddNew. When Localizar left it open on a row, the fields below update
                ' that row instead.
                If .State = 0 Then

                    Comando_SQL = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = 0)"
                    .Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_SQL = String.Empty

                End If

                ' Only inserts record the creating user. The item number is the next value from
                ' Busca_MaxItem for this order; for example, with items 1 to 3 present, the new
                ' row would become item 4.
                If Not IsNumeric(lbl_ID.Text) Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", "CD_ENTRADA = " & frm_Ordem_Producao_Terceiros.lbl_Cod.Text)

                End If

                ' These fields are written on both insert and update; the update time comes from
                ' the server clock through Busca_DataHora_Servidor.
                .Fields("CD_ENTRADA").Value = ed_Entrada.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE_PRODUZIDA").Value = CDbl(txt_NrQuantidade_Produzida.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After Update the recordset still sits on the new row, so its CD_ID can be copied to
            ' lbl_ID before Localizar reopens the recordset on the view.
            If Not IsNumeric(lbl_ID.Text) Then

                lbl_ID.Text = TbOrdemProducao_Produto!CD_ID
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()

            Else

                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
            Application.DoEvents()

            ' Refreshes the count and reloads the grid, so the saved item appears and is selected.
            Call Carrega_Totais_Itens()

            ' When the shared flag X_Novo_Registro_Item is set, the Novo shortcut is replayed so
            ' the user can enter the next item straight away.
            If X_Novo_Registro_Item = True Then

                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Cancels a pending AddNew or edit only when the recordset is open and positioned on a
            ' row, so a failed save does not leave a half-filled record in the buffer.
            If TbOrdemProducao_Produto.State = 1 AndAlso Not TbOrdemProducao_Produto.BOF AndAlso Not TbOrdemProducao_Produto.EOF Then TbOrdemProducao_Produto.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try


    End Sub
    ''' <summary>
    ''' Loads one produced item of the parent order by the item number in Codigo_Pesquisado, fills
    ''' the screen and switches to view mode. A zero number does nothing.
    ''' </summary>
    Private Sub Localizar()

        Dim Comando_SQL As String


        Try


            If Codigo_Pesquisado = 0 Then

                Exit Sub

            Else

                ' Clears the form before filling, so fields whose database value is NULL stay
                ' empty instead of keeping the previous item's data.
                Call Type_Cast(Me)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                Application.DoEvents()

            End If

            Call Loading_Inicia(False)

            Comando_SQL = ""


            With TbOrdemProducao_Produto

                ' Closing first allows the same object to be reused with a new query.
                If .State = 1 Then .Close()

                Comando_SQL = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & frm_Ordem_Producao_Terceiros.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                .Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The request is consumed, so a later Localizar call without a new number returns
                ' at once instead of reloading the same item.
                Codigo_Pesquisado = 0

                Comando_SQL = String.Empty

                ' No match still goes to view mode, but with the cleared screen. Loading_Fim is
                ' called here because this path skips the grid reload, which ends the loading
                ' state on the normal path.
                If .RecordCount <= 0 Then

                    Call Controla_Botoes(4)

                    Call Loading_Fim(False)

                    Exit Sub

                Else

                    ' Each field is copied only when it has the expected type, so NULL numbers or
                    ' dates leave the cleared values.
                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                    If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                    If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                    If IsNumeric(.Fields("NR_QUANTIDADE_PRODUZIDA").Value) Then txt_NrQuantidade_Produzida.Text = .Fields("NR_QUANTIDADE_PRODUZIDA").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value

                End If

            End With

            ' Header first, so ed_Entrada is set before the totals and grid queries use it; mode 4
            ' comes last so the history snapshot captures the fully loaded screen.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Starts a new entry. Comando 0 is a user request, which needs Novo enabled and offers to save
    ''' an entry in edit mode. Any other value skips those checks; 2 also closes the edit recordset
    ''' so that Gravar opens its own empty table set for the next insert.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            ' A parent order with status 2 allows no new items, whatever the caller.
            If frm_Ordem_Producao_Terceiros.ed_Status.Text = 2 Then

                Exit Sub

            Else

                st_Status.Text = "Aguarde... Adicionando Novo Registro."
                Application.DoEvents()

            End If

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then

                    Exit Sub

                Else

                    ' Editar disabled means an entry is open for editing or insertion, so its
                    ' unsaved data would otherwise be lost.
                    If btn_Editar.Enabled = False Then

                        If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            If (Comando = 2 AndAlso TbOrdemProducao_Produto.State = 1) Then TbOrdemProducao_Produto.Close()

            ' Clears the fields, fills numeric defaults, then applies mode 1, which also reloads
            ' the header.
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies order code, client and user from the parent order form; ed_Entrada is the key for
    ''' every query here, so this must run before them.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_Ordem_Producao_Terceiros.lbl_Cod.Text
            lbl_Cliente.Text = frm_Ordem_Producao_Terceiros.lbl_Cliente.Text
            ed_Usuario.Text = frm_Ordem_Producao_Terceiros.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try


    End Sub
    ''' <summary>
    ''' Shows how many produced items the order has, then reloads the grid. The count query is built
    ''' only the first time; later calls Requery the same SQL, so it keeps the order code that was
    ''' in ed_Entrada when it was first opened.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Dim Comando_SQL As String

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()


            If TbOrdemProducao_Total.Source = "" Then

                With TbOrdemProducao_Total

                    If .State = 1 Then .Close()

                    ' COUNT(*) always returns one row, so the field read below exists even when
                    ' the order has no items.
                    Comando_SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE_PRODUZIDA FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & ed_Entrada.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbOrdemProducao_Total, Comando_SQL)
                    Comando_SQL = String.Empty


                End With

            End If

            With TbOrdemProducao_Total

                .Requery()

                ' The row count goes into the total field, and Formata_Campos then shows it in
                ' Standard format: for example, 3 items appear as 3 with two decimals.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE_PRODUZIDA").Value

            End With

            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Replaces non-numeric text with 0 in the quantity and total fields, then applies the display
    ''' masks; callers rely on this before converting the text with CDbl.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            If Not IsNumeric(txt_NrQuantidade_Produzida.Text) Then

                txt_NrQuantidade_Produzida.Text = 0

            End If

            If Not IsNumeric(ed_TotalQuantidade.Text) Then

                ed_TotalQuantidade.Text = 0

            End If

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then

                ed_TotalVl_Produtos.Text = 0

            End If

            ' The mask follows the filial's decimal count: with 2, a quantity of 1234.5 becomes
            ' 1,234.50 in the current culture's separators. Counts outside 0 to 7 leave the text
            ' as it was typed.
            Select Case Numero_Casas_Decimais_Quantidade

                Case 0

                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#0")

                Case 1

                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,#0.0")

                Case 2

                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,##0.00")

                Case 3

                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,###0.000")

                Case 4

                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,####0.0000")

                Case 5

                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,#####0.00000")

                Case 6

                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,######0.000000")

                Case 7

                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,#######0.0000000")

            End Select


            ' Standard format means thousands grouping with two decimals, whatever the filial's
            ' decimal setting.
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")


            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Loads the order's produced items, ordered by item number, into the grid and selects the row
    ''' of the item on screen.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Dim Comando_SQL As String
        Dim dSet As New DataSet
        Dim BindingSource1 As New BindingSource

        Try

            Comando_SQL = "SELECT CD_ID, " &
                                  "CD_ITEM, " &
                                  "CD_MATERIAL, " &
                                  "DS_MATERIAL, " &
                                  "NR_QUANTIDADE_PRODUZIDA " &
                           "FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO " &
                           "WHERE (CD_ENTRADA = " & ed_Entrada.Text & ") " &
                           "ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            ' Set_Data_Pesquisa fills dSet under the table name given, which the binding below
            ' uses as its DataMember.
            Call Set_Data_Pesquisa(Comando_SQL, dSet, "TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", 0)

            BindingSource1.DataSource = dSet
            BindingSource1.DataMember = dSet.Tables("TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO").TableName
            dgv_Detalhamento.DataSource = BindingSource1

            If dgv_Detalhamento.RowCount = 0 Then

                st_Status.Text = "Nenhum Registro Localizado."

            ElseIf dgv_Detalhamento.RowCount > 0 Then

                dgv_Detalhamento.ClearSelection()

                ' Items are numbered 1..n in CD_ITEM order, so item k is grid row k-1. A number
                ' past the end, as after a delete, selects the last row: with ed_Item 5 and 3
                ' rows, row index 2.
                If IsNumeric(ed_Item.Text) Then

                    If CDbl(ed_Item.Text) > dgv_Detalhamento.RowCount Then

                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True

                    Else

                        dgv_Detalhamento.Rows(CInt(CDbl(ed_Item.Text) - 1)).Selected = True

                    End If

                End If

            End If

            ' This call also ends the loading state begun by Gravar, Localizar or Excluir on their
            ' normal paths.
            Call Loading_Fim(False)
            Comando_SQL = String.Empty

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Renumbers the order's produced items to 1..n and moves their consumption rows with them. For
    ''' example, items 1, 3, 4 become 1, 2, 3, and consumption rows for 3 and 4 follow to 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()

        Dim Comando_SQL As String
        Dim RsItens_Temp As New ADODB.Recordset
        Dim X_Contador As Integer = 1

        Try

            st_Status.Text = "Aguarde... Pesquisando Itens Produzido"
            Application.DoEvents()

            With RsItens_Temp

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' Ascending order ensures each target number is already free when it is written,
                ' since each new number is at most the old one and lower items have already been
                ' moved down; no two items share a number part way through.
                Comando_SQL = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & ed_Entrada.Text & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsItens_Temp, Comando_SQL)
                Comando_SQL = String.Empty

                If .RecordCount > 0 Then

                    .MoveFirst()

                    While Not .EOF

                        st_Status.Text = "Aguarde... Atualizando Código do Item Produzido"
                        Application.DoEvents()

                        ' Each pass updates the produced row and then the consumption rows for the
                        ' same old number, using the old CD_ITEM read from the client-side
                        ' snapshot.
                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO SET CD_ITEM = " & X_Contador & " WHERE (CD_ENTRADA = " & ed_Entrada.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        st_Status.Text = "Aguarde... Atualizando Código do Item Produzido/Consumo"
                        Application.DoEvents()

                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO SET CD_ITEM_PRODUZIDO = " & X_Contador & " WHERE (CD_ENTRADA = " & ed_Entrada.Text & ") AND (CD_ITEM_PRODUZIDO = " & .Fields("CD_ITEM").Value & ")")

                        X_Contador = X_Contador + 1

                        .MoveNext()

                    End While

                End If

                .Close()

            End With

            RsItens_Temp = Nothing

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Aligns the headers by column position, and turns off auto-generation so that binding the
    ''' grid does not add columns. The designer columns, which the code looks up by names such as
    ''' CD_ITEM and NR_QUANTIDADE_PRODUZIDA, are kept as they are.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            Me.dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Reads quantity and unit-value decimal counts for the parent order's filial and current
    ''' company.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Dim Comando_SQL As String
        Dim RsCombo As New ADODB.Recordset

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            With RsCombo

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando_SQL = "SELECT " &
                                       "NR_CASAS_DECIMAIS_QUANTIDADES, " &
                                       "NR_CASAS_DECIMAIS_VALOR_UNITARIO, " &
                                       "X_USA_CONTROLE_ENTREGA, " &
                                       "CD_ALMOXARIFADO_PADRAO, " &
                                       "DS_ALMOXARIFADO_PADRAO " &
                              "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                              "WHERE CD_FILIAL = " & frm_Ordem_Producao_Terceiros.ed_Filial.Text &
                              " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsCombo, Comando_SQL)

                Comando_SQL = String.Empty

                ' A row with NULL in a decimal field leaves that count unchanged (0 on first
                ' load); no row at all sets both counts to 2.
                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then

                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value

                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then

                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value

                    End If

                Else

                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2

                End If


                ' The .NET format n plus the count, for example n3, shows the grid quantity 1.5 as
                ' 1.500. A count of 0 leaves the column's designer format.
                If Numero_Casas_Decimais_Quantidade > 0 Then Me.dgv_Detalhamento.Columns("NR_QUANTIDADE_PRODUZIDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade

                .Close()

            End With

            RsCombo = Nothing

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Reads the current user's flag allowing the warehouse location to be entered.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()

        Dim Comando_SQL As String
        Dim RsCombo As New ADODB.Recordset

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()


            With RsCombo

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando_SQL = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsCombo, Comando_SQL)

                Comando_SQL = String.Empty

                If .RecordCount > 0 Then

                    Me.X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value

                End If

                .Close()

            End With

            RsCombo = Nothing

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Regenerates the consumption rows of the current item from the product's technical sheet. It
    ''' checks that the saved row matches the product and item on screen, deletes that item's
    ''' existing consumption, then inserts one consumption row per sheet line marked for production,
    ''' with quantities scaled by the produced amount.
    ''' </summary>
    Private Sub Ficha_Tecnica()

        Dim X_Produto As String = ""
        Dim X_Quantidade_Produzida As String = ""
        Dim X_Item_Produzido As String = ""
        Dim X_Unidade As String = ""

        Dim Comando_SQL As String
        Dim RsItens_Temp As New ADODB.Recordset
        Dim RsFicha_Tecnica As ADODB.Recordset
        Dim RsConsumo_Existente As ADODB.Recordset

        Try

            st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
            Application.DoEvents()

            With RsItens_Temp

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando_SQL = "SELECT " &
                                     "CD_MATERIAL, " &
                                     "CD_ITEM, " &
                                     "NR_QUANTIDADE_PRODUZIDA " &
                              "FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO " &
                              "WHERE CD_ENTRADA = " & ed_Entrada.Text & " AND " &
                                    "CD_MATERIAL = " & txt_Produto.Text & " AND " &
                                    "CD_ITEM = " & ed_Item.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsItens_Temp, Comando_SQL)
                Comando_SQL = String.Empty

                ' If no saved row matches, for example because the product was changed but not
                ' saved, X_Produto stays empty and the IsNumeric test below skips all further
                ' work.
                If .RecordCount > 0 Then

                    X_Produto = .Fields("CD_MATERIAL").Value
                    X_Quantidade_Produzida = .Fields("NR_QUANTIDADE_PRODUZIDA").Value
                    X_Item_Produzido = .Fields("CD_ITEM").Value

                Else

                    X_Produto = ""
                    X_Quantidade_Produzida = ""
                    X_Item_Produzido = ""

                End If

                .Close()

            End With

            RsItens_Temp = Nothing

            'Pesquisa se o Item já possui o produto no consumo da ordem de produção.
            'Caso possua exclui para gerar o novo.

            If IsNumeric(X_Produto) Then

                st_Status.Text = "Aguarde... Verificando se Existe Consumo Anterior."
                Application.DoEvents()

                ' The existing consumption is read into a client-side snapshot, so the loop keeps
                ' walking the rows read before the deletes.
                RsConsumo_Existente = New ADODB.Recordset

                With RsConsumo_Existente

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Comando_SQL = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO " &
                                  "WHERE CD_ENTRADA = " & ed_Entrada.Text & " AND " &
                                        "CD_ITEM_PRODUZIDO = " & X_Item_Produzido

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsConsumo_Existente, Comando_SQL)
                    Comando_SQL = String.Empty

                    If .RecordCount > 0 Then

                        ' Each delete targets one consumption row by order, its own item number
                        ' and the produced item number.
                        Do While Not .EOF

                            st_Status.Text = "Aguarde... Excluindo Consumo Anterior."
                            Application.DoEvents()

                            'Apaga o consumo já existente com no caso de alteração.
                            CnBanco.Execute("DELETE FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO " &
                                            "WHERE CD_ENTRADA = " & ed_Entrada.Text & " AND " &
                                                  "CD_ITEM = " & .Fields("CD_ITEM").Value & " AND " &
                                                  "CD_ITEM_PRODUZIDO = " & .Fields("CD_ITEM_PRODUZIDO").Value)

                            .MoveNext()

                        Loop

                    End If

                    .Close()

                End With

                RsConsumo_Existente = Nothing
                'Finaliza a exclusão de itens pré-cadastrados. 

                RsFicha_Tecnica = New ADODB.Recordset

                ' Only sheet lines flagged X_USADO_PRODUCAO = 1 for the produced material are
                ' imported.
                With RsFicha_Tecnica

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Comando_SQL = "SELECT " &
                                        "* " &
                                  "FROM DBO.SEL_MATERIAIS_FICHA_TECNICA " &
                                  "WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL = " & X_Produto

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsFicha_Tecnica, Comando_SQL)
                    Comando_SQL = String.Empty

                    If .RecordCount > 0 Then


                        .MoveFirst()
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."

                        Application.DoEvents()

                        'Pesquisa qual o próximo código de item a ser gerado. 
                        Dim Numero_Item As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "CD_ENTRADA  = " & ed_Entrada.Text & " AND " & "CD_ITEM_PRODUZIDO = " & X_Item_Produzido) + 1

                        ' Numbering continues from the current count plus one; after the deletes
                        ' above this is normally 1.
                        Dim NR_QUANTIDADE_FT As String = ""
                        Dim X_Cd_Almoxarifado As String = ""
                        Do While Not .EOF

                            'Recebe Nr. Quantidade
                            NR_QUANTIDADE_FT = IIf(IsNumeric(.Fields("NR_QUANTIDADE").Value),
                                                   .Fields("NR_QUANTIDADE").Value,
                                                   1)

                            ' The sheet quantity per produced unit defaults to 1 when not numeric.
                            ' A line with a rule in DS_REGRA_TABELA takes the rule's result
                            ' instead, or the produced quantity when the rule cannot be evaluated.
                            If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then

                                NR_QUANTIDADE_FT = Get_Regra_Consumo_Sem_Tabela(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, .Fields("DS_REGRA_TABELA").Value, X_Quantidade_Produzida)

                            End If

                            ' A non-numeric warehouse code is written as NULL by the insert below.
                            If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then

                                X_Cd_Almoxarifado = .Fields("CD_ALMOXARIFADO").Value

                            Else

                                X_Cd_Almoxarifado = ""

                            End If

                            Dim X_Custo_Medio As String = "0"
                            'Descobre o valor do custo médio do produto da Ficha Técnica
                            st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                            Application.DoEvents()

                            ' The average cost for the session's filial is turned into an SQL
                            ' numeric literal by swapping the decimal comma, for example 12,5 to
                            ' 12.5.
                            X_Custo_Medio = Replace(Busca_CustoMedio(.Fields("CD_MATERIAL_FICHA_TECNICA").Value,
                                                                      Codigo_Filial), ",", ".")

                            st_Status.Text = "Aguarde... Importando Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                            Application.DoEvents()

                            ' X_Unidade stays empty in this method, so CD_LOTE is always written
                            ' as NULL. Text values have single quotes doubled. With a per-unit
                            ' quantity of 0,5, 10 produced and VL_CUSTO 4, the row gets
                            ' NR_QUANTIDADE_FT 0.5, VL_CUSTO_TOTAL_QUANTIDADE_FT 4,
                            ' NR_QUANTIDADE_APONTADA 5 and VL_CUSTO_TOTAL_QUANTIDADE_APONTADA 20.
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO " &
                                                             "(" &
                                                             "    CD_ENTRADA," &
                                                             "                  CD_MATERIAL," &
                                                             "                                       CD_ITEM," &
                                                             "         CD_ITEM_PRODUZIDO," &
                                                             "         CD_LOTE," &
                                                             "                                            CD_ALMOXARIFADO," &
                                                             "                                                                CD_USUARIO," &
                                                             "             CD_USUARIOAT," &
                                                             "             DS_MATERIAL," &
                                                             "                                          DS_UNIDADE," &
                                                             "                          VL_CUSTO_MEDIO," &
                                                             "        NR_QUANTIDADE_FT," &
                                                             "                                  VL_CUSTO_TOTAL_QUANTIDADE_FT," &
                                                             "                               NR_QUANTIDADE_APONTADA," &
                                                             "                                                     VL_CUSTO_TOTAL_QUANTIDADE_APONTADA" &
                                                             ")" &
                                             "VALUES" &
                                                             "                                     (" &
                                                                    ed_Entrada.Text & ", " &
                                                                    .Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                                    Numero_Item & ", " &
                                                                    X_Item_Produzido & ", " &
                                                                    IIf(IsNumeric(X_Unidade), X_Unidade, "NULL") & ", " &
                                                                    IIf(IsNumeric(X_Cd_Almoxarifado), X_Cd_Almoxarifado, "NULL") & ", " &
                                                                    Codigo_Usuario & ", " &
                                                                    Codigo_Usuario & ", " &
                                                                    "'" & Replace(.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " &
                                                                    "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                                    X_Custo_Medio & ", " &
                                                                    Replace(CDbl(NR_QUANTIDADE_FT), ",", ".") & ", " &
                                                                    Replace(CDbl(.Fields("VL_CUSTO").Value), ",", ".") & ", " &
                                                                    Replace(CDbl(NR_QUANTIDADE_FT) * CDbl(X_Quantidade_Produzida), ",", ".") & ", " &
                                                                    Replace(CDbl(.Fields("VL_CUSTO").Value * (CDbl(NR_QUANTIDADE_FT) * CDbl(X_Quantidade_Produzida))), ",", ".") &
                                                             ")")

                            ' Consumption items within one produced item get consecutive numbers
                            ' in the order the sheet rows are returned.
                            Numero_Item = Numero_Item + 1

                            .MoveNext()

                        Loop

                    End If

                    .Close()

                End With
                RsFicha_Tecnica = Nothing

                ' The count uses ed_Item, which matches X_Item_Produzido because the first query
                ' filtered on it.
                If Busca_Count("TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "CD_ENTRADA  = " & ed_Entrada.Text & " AND " & "CD_ITEM_PRODUZIDO = " & ed_Item.Text) <= 0 Then

                    MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Else

                    MsgBox("Produtos de Consumo Gerados com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                End If

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try


    End Sub
    ''' <summary>
    ''' Evaluates a technical-sheet rule, written as an SQL expression with @ placeholders, for one
    ''' material. Product dimensions are filled from SEL_MATERIAIS, the table and item placeholders
    ''' become 0, and SQL Server computes the result. Any failure returns the quantity passed in.
    ''' </summary>
    Private Function Get_Regra_Consumo_Sem_Tabela(
                        ByVal Cod_Material As String,
                        ByVal Ds_Regra As String,
                        ByVal Nr_Quantidade As String) As String
        ' Default result, kept when the calculation query returns no row.
        Get_Regra_Consumo_Sem_Tabela = Nr_Quantidade
        Dim RsComandos_SQL As ADODB.Recordset = Nothing

        Try

            ' The placeholders not filled from the material query keep the value 0.
            Dim Nr_Largura_Produto As String = 0,
                Nr_Altura_Produto As String = 0,
                Nr_Indice_Calculo_Quantidade_Peso As String = 0,
                Nr_Comprimento_Produto As String = 0,
                Nr_Densidade_Produto As String = 0,
                Nr_Espessura_Produto As String = 0,
                Nr_Indice_Produto As String = 0,
                Nr_Quantidade_Tabela As String = 0,
                Nr_Altura_Item As String = 0,
                Nr_Largura_Item As String = 0,
                Comando_SQL As String = String.Empty

            'Busca Dados do Produto
            RsComandos_SQL = New ADODB.Recordset

            ' Assigning a NULL dimension to one of these String variables raises an error, which
            ' sends the method to the catch block and its quantity fallback.
            With RsComandos_SQL

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient


                Comando_SQL = "SELECT NR_LARGURA, " &
                                     "NR_ALTURA, " &
                                     "NR_INDICE_CALCULO_QUANTIDADE_PESO, " &
                                     "NR_COMPRIMENTO, " &
                                     "NR_DENSIDADE, " &
                                     "NR_ESPESSURA, " &
                                     "NR_INDICE " &
                              "FROM DBO.SEL_MATERIAIS " &
                              "WHERE (CD_MATERIAL = " & Cod_Material & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsComandos_SQL, Comando_SQL)
                Comando_SQL = String.Empty

                If .RecordCount > 0 Then

                    Nr_Largura_Produto = .Fields("NR_LARGURA").Value
                    Nr_Altura_Produto = .Fields("NR_ALTURA").Value
                    Nr_Indice_Calculo_Quantidade_Peso = .Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
                    Nr_Comprimento_Produto = .Fields("NR_COMPRIMENTO").Value
                    Nr_Densidade_Produto = .Fields("NR_DENSIDADE").Value
                    Nr_Espessura_Produto = .Fields("NR_ESPESSURA").Value
                    Nr_Indice_Produto = .Fields("NR_INDICE").Value

                End If

                .Close()

            End With

            RsComandos_SQL = Nothing


            ' Textual substitution: a rule such as @NR_LARGURA_PRODUTO * @NR_ALTURA_PRODUTO with
            ' width 1,2 and height 3 becomes 1,2 * 3.
            Ds_Regra = Replace(Ds_Regra, "@NR_QUANTIDADE_TABELA", Nr_Quantidade_Tabela)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_ITEM", Nr_Altura_Item)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_ITEM", Nr_Largura_Item)

            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_PRODUTO", Nr_Largura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_PRODUTO", Nr_Altura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PESO_PRODUTO", Nr_Indice_Calculo_Quantidade_Peso)
            Ds_Regra = Replace(Ds_Regra, "@NR_COMPRIMENTO_PRODUTO", Nr_Comprimento_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_DENSIDADE_PRODUTO", Nr_Densidade_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ESPESSURA_PRODUTO", Nr_Espessura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PRODUTO", Nr_Indice_Produto)


            frm_Principal.st_Status.Text = "Aguarde... Calculando Tabela Consumo Ficha Técnica."
            Application.DoEvents()

            'Calcula peso total.
            RsComandos_SQL = New ADODB.Recordset

            ' The completed expression is sent as SELECT expr AS NR_CALCULO; the comma-to-point
            ' swap turns the example into 1.2 * 3, which yields 3.6.
            With RsComandos_SQL

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                Comando_SQL = "SELECT " & Replace(Ds_Regra, ",", ".") & " AS NR_CALCULO"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsComandos_SQL, Comando_SQL)
                Comando_SQL = String.Empty

                If .RecordCount > 0 Then

                    Get_Regra_Consumo_Sem_Tabela = .Fields("NR_CALCULO").Value

                End If

                .Close()

            End With
            RsComandos_SQL = Nothing

        Catch ex As Exception

            ' Closes whichever of the two recordsets was open when the error occurred, before the
            ' fallback value is returned.
            Fechar_Recordset(RsComandos_SQL)
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

            Get_Regra_Consumo_Sem_Tabela = Nr_Quantidade

        End Try

    End Function
#End Region


#Region "Procedimentos do Formulário"
    ''' <summary>
    ''' Closes the three form-level recordsets and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Produto_Produzido_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            With TbOrdemProducao_Produto
                If .State = 1 Then .Close()
                TbOrdemProducao_Produto = Nothing
            End With

            With TbOrdemProducao_Total
                If .State = 1 Then .Close()
                TbOrdemProducao_Total = Nothing
            End With

            With TbPermissoes
                If .State = 1 Then .Close()
                TbPermissoes = Nothing
            End With

            Call Libera_Form(Me)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Central dispatcher: each configured action key without Shift runs one operation, and the
    ''' toolbar buttons send these same keys, so mouse and keyboard share one path.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Produto_Produzido_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Focusing the product field before Novo triggers Validating on the field that had
            ' focus, before the form is reset.
            If (e.KeyCode = Cd_Novo) And (e.Shift = False) Then

                e.Handled = False

                If txt_Produto.Enabled = True Then

                    txt_Produto.Focus()

                End If

                Call Novo(0)

            ElseIf (e.KeyCode = Cd_Salvar) And (e.Shift = False) Then

                e.Handled = False

                Call Gravar(0)

            ElseIf (e.KeyCode = Cd_Imprimir) And (e.Shift = False) Then

                e.Handled = False

                Call Relatorio()

            ElseIf (e.KeyCode = Cd_Editar) And (e.Shift = False) Then

                e.Handled = False

                Call Alterar()

            ElseIf (e.KeyCode = Cd_Excluir) And (e.Shift = False) Then

                e.Handled = False

                Call Excluir()

            ElseIf (e.KeyCode = Cd_Cancelar) And (e.Shift = False) Then

                e.Handled = False

                ' Moves focus before Cancelar so the pending field's Validating runs before the
                ' screen is reloaded or cleared.
                If txt_Produto.Enabled = True Then

                    txt_Produto.Focus()

                End If

                Call Cancelar()

            ElseIf (e.KeyCode = Cd_InfoTab) And (e.Shift = False) Then

                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", "SEL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO")

            ElseIf (e.KeyCode = Cd_Sair) And (e.Shift = False) Then

                e.Handled = False

                Me.Close()

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Produto_Produzido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Setup order matters: permissions before anything that calls Controla_Botoes, filial decimals
    ''' before Novo formats the fields, and recordset connections before Localizar or
    ''' Carrega_Totais_Itens open them.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Produto_Produzido_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Call Get_Permissao_Usuario(Me.TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Alinha_Header()

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Usuario()

            Call Cria_TxtFoco(Me)

            'CONTROLE PARA RECORDSET
            Me.TbOrdemProducao_Produto.ActiveConnection = ConexaoBd.CnBanco
            ' Client-side cursors give the RecordCount values that Localizar and the totals rely
            ' on.
            Me.TbOrdemProducao_Produto.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Me.TbOrdemProducao_Total.ActiveConnection = ConexaoBd.CnBanco
            Me.TbOrdemProducao_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim Dt_Configuracoes As New DataSet

            Dt_Configuracoes = Get_Configuracoes_Padrao_Sistema()

            If Dt_Configuracoes.Tables.Count > 0 Then

                If Dt_Configuracoes.Tables(0).Rows.Count > 0 Then

                    ' Both flags are stored as text in the system settings and converted to
                    ' Boolean; a missing table or row keeps the False defaults.
                    Me.X_Lote_Consumo_Igual_Lote_Produzido = CType(Dt_Configuracoes.Tables(0).Rows(0).Item("X_GERAR_LOTE_CONSUMO_IGUAL_LOTE_PRODUZIDO_ORDEM_PRODUCAO").ToString, Boolean)

                    Me.X_Pesquisa_Cod_Identificacao_Vinculado = CType(Dt_Configuracoes.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString, Boolean)

                End If

            End If

            ' Starts on a blank entry, then shows header, count and grid for the parent order.
            Call Novo(0)
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

            ' When the form was opened from a search with a requested item, that item is loaded.
            If Variaveis.frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then

                Call Localizar()

            ElseIf frm_Ordem_Producao_Terceiros.ed_Status.Text = 2 Then

                ' For a parent order with status 2, Novo refuses to run, so the first item is
                ' shown instead.
                Codigo_Pesquisado = 1

                Call Localizar()

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Sets the tab order across rows first, using the tab-order helper library.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Produto_Produzido_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim TabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            Dim scheme As nMivorio.TabOrder.TabOrderManager.TabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            TabOrderManager.SetTabOrder(scheme)
        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Offers to save before closing when the user may alter and an entry is open (Editar
    ''' disabled). The close is cancelled if any field still carries an error.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Produto_Produzido_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim Res As VariantType
        Dim Mens As String

        Try

            If TbPermissoes!X_Alterar = True Then

                If btn_Editar.Enabled = False Then

                    Mens = Me.Text & " não salvo." & vbCr &
                           "Salvar Registro?"
                    ' + binds tighter than Xor, so the style is 2 Xor (1 + 512) = 515, which is
                    ' Yes/No/Cancel (3) with the third button as default (512).
                    Res = MsgBox(Mens, MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore Xor MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                    If Res = vbCancel Then

                        e.Cancel = True
                        Exit Sub

                    ElseIf Res = vbYes Then

                        Call Gravar(0)

                    ElseIf Res = vbNo Then

                        frm_Principal.ErrorProvider.Clear()

                        ' When the MDI parent is closing, the form is disposed at once after the
                        ' user declines to save.
                        If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End If

                End If

                ' If the save above failed validation, its errors remain, so the form stays open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
#End Region


#Region "Botão Produto"
    ''' <summary>
    ''' Opens the material search with this form set as the caller, then sets the whole-unit flag
    ''' for whatever code is in the product field once the search returns.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
#End Region


#Region "Código do Produto"
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus

        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus

        Call SemFocus(Me, txt_Produto, 1)

    End Sub
    ''' <summary>
    ''' Numeros maps each key press to an allowed character code, so only the keys it permits reach
    ''' the field.
    ''' </summary>
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Resolves the typed code to a material available to the session's filial, fills description
    ''' and unit, and shows an error and keeps focus when nothing matches.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Dim Comando_SQL As String

        Try

            If txt_Produto.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ElseIf txt_Produto.Text = txt_DescCampo Then

                Exit Sub

            Else

                If IsNumeric(txt_Produto.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                    Application.DoEvents()

                    Dim oRs As New ADODB.Recordset

                    With oRs

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' Matches internal code, barcode or identification code, limited to
                        ' materials with no filial list or a semicolon list that contains the
                        ' filial. For example, filial 5 matches 5, 2;5, 5;9 and 2;5;9, but not
                        ' 2;15.
                        Comando_SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "')" & " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, oRs, Comando_SQL)
                        Comando_SQL = String.Empty

                        ' The second search adds the linked-identification conditions from
                        ' Get_Materiais_Codigo_Identificacao and runs only when the first one
                        ' found nothing.
                        If Me.X_Pesquisa_Cod_Identificacao_Vinculado = True Then

                            If oRs.RecordCount = 0 Then

                                If oRs.State = 1 Then .Close()

                                Comando_SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ")" & " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, oRs, Comando_SQL)
                                Comando_SQL = String.Empty

                            End If

                        End If

                        If oRs.RecordCount = 0 Then

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                            ' Cancelling keeps focus in the product field until a valid code is
                            ' entered.
                            e.Cancel = True

                        Else

                            ' The typed barcode or identification is replaced by the internal
                            ' CD_MATERIAL of the first row, which is the value Gravar stores.
                            lbl_Produto.Text = oRs.Fields("DS_MATERIAL").Value
                            lbl_Unidade.Text = oRs.Fields("DS_ABREVIATURA").Value
                            txt_Produto.Text = oRs.Fields("CD_MATERIAL").Value

                            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                            ' An empty message clears this field's error, so Gravar's check
                            ' passes.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        End If

                        .Close()

                    End With

                    oRs = Nothing

                Else

                    lbl_Produto.Text = ""
                    lbl_Unidade.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
#End Region


#Region "Clique dos Botões"
    ''' <summary>
    ''' Replays the Novo shortcut so the KeyDown handler runs the same checks as the keyboard.
    ''' Busca_Descricao_Tecla gives the key name that SendKeys expects inside braces; the other
    ''' toolbar buttons follow the same pattern.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
#End Region


#Region "Campo Quantidade Produzida"
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Produzida.GotFocus

        Call ComFocus(Me, txt_NrQuantidade_Produzida, "Informe a Quantidade Produzida.", 0)

    End Sub
    ''' <summary>
    ''' Ctrl combinations are ignored. F5 opens the stock-lot query with this form set as caller,
    ''' and Enter offers to save the item with No as the default.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade_Produzida.KeyDown

        If e.Modifiers = Keys.Control Then

            Exit Sub

        ElseIf e.KeyCode = Keys.F5 Then

            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)

        ElseIf e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Whole-unit products allow digits only; other products go through NumerosD, which also
    ''' receives the current text to decide on the key.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Produzida.KeyPress

        If X_Unidade_Inteira = False Then

            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

        Else

            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

        End If

    End Sub
    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Produzida.LostFocus

        Call SemFocus(Me, txt_NrQuantidade_Produzida, 1)

    End Sub
    ''' <summary>
    ''' Reformats the quantity and clears its error once it is positive; it never sets an error,
    ''' which is left to Gravar.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Produzida.Validating

        Try

            If txt_NrQuantidade_Produzida.Text = txt_DescCampo Then

                Exit Sub

            Else

                Formata_Campos()

                If txt_NrQuantidade_Produzida.Text > 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Produzida, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)


            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try



    End Sub
#End Region


#Region "Comandos Teclado"

    ''' <summary>
    ''' The search key opens the same material search as the product button.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

        Try
            If (e.KeyCode = Cd_Campo_Pesq) Then

                Call btn_Produto_Click(sender, e)


            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
#End Region


#Region "Eventos do Grid"
    ''' <summary>
    ''' Loads the double-clicked item by its CD_ITEM cell. Resetting the baseline stops the history
    ''' from comparing this item with the one shown before.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If dgv_Detalhamento.RowCount <= 0 Then

                Exit Sub

            Else

                Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value)
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                ReDim Me.Vetor_Dados_Anterior(0)

                Call Localizar()

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
#End Region


#Region "Botão Historico de Alterações"
    ''' <summary>
    ''' Change history is only available for a saved row; frm_Nome tells the history search which
    ''' form it belongs to.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) Then


            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub
#End Region

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the bulk delete form with this form set as caller, then reloads the grid, renumbers
    ''' the remaining items to 1..n, refreshes the count and starts a new entry.
    ''' </summary>
    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click

        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            Call Carrega_Grid_Itens()
            Call Atualiza_Item()
            Call Carrega_Totais_Itens()
            Call Novo(2)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

End Class
