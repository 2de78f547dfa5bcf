' Drives the item-level maintenance of a production order's produced products: entering edit mode,
' cancelling, deleting, saving, loading and starting a new item. Gravar and Localizar share the
' ADO recordset TbOrdemProducao_Produto. Gravar opens it on an empty filter when it is closed, and
' Localizar reopens it on the chosen item, so an edit writes back through the row Localizar left
' current. Localizar takes the item number from Codigo_Pesquisado, which callers set just before
' the call and which Localizar resets to 0. Each routine reads the parent frm_Ordem_Producao for
' the order code and status, and every routine reports failures through Trata_Erros with the
' method name appended.
Imports ADODB
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Ordem_Producao_Produto_Produzido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs its checks in this order: parent order status 2, then the edit button, then the date
    ''' rule from Verifica_Dias_Alterar_Dados. Because of that order, the locked-order message still
    ''' appears even when the edit button is disabled.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' The status text is compared to the number 2 through VB's implicit conversion, so a
            ' non-numeric status text raises an exception that the Catch handles.
            If frm_Ordem_Producao.ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Producao.lbl_Cod.Text & " FINALIZADA OU FATURADA." & Chr(13) &
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            If Not btn_Editar.Enabled Then Exit Sub
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            Controla_Botoes(3)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric lbl_ID means the item exists in the database, so the item is reloaded by its
    ''' number and unsaved edits are dropped. An unsaved item just has its fields cleared and the
    ''' buttons returned to state 1.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved item is confirmed and then its dependent rows are deleted before the totals are
    ''' refreshed. An unsaved item only gets a "cancel registration" prompt. Both paths end in
    ''' Novo(2), which closes the shared recordset.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status label repaint before the blocking confirmation and the
            ' deletes.
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question +
                                            MsgBoxStyle.YesNo +
                                            MsgBoxStyle.DefaultButton2,
                                            My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

                'Por causa da trigger que tenta apagar um registro que já não existe.
                If Not Confirma_Exclusao_Custos_Desdobramentos() Then Exit Sub

                ' The codes are converted before any delete runs, so a non-numeric field sends
                ' control to the Catch with no rows removed.
                Dim cdEntrada As Long = CLng(ed_Entrada.Text)
                Dim cdItem As Long = CLng(ed_Item.Text)
                Dim cdProduto As Long = CLng(txt_Produto.Text)

                Loading_Inicia(False)

                ' The split costs are filtered only by the order entry, so they are removed for
                ' the whole order, not just for this item.
                Deleta_Dados("DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & cdEntrada)
                Deleta_Dados("TBL_ORDEM_PRODUCAO_CONSUMO", "(CD_ENTRADA = " & cdEntrada & ") AND " &
                             "(CD_ITEM_PRODUZIDO = " & cdItem & ")")
                Deleta_Dados("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE", "CD_ENTRADA = " & cdEntrada &
                             " AND CD_ITEM_NF = " & cdItem)
                Deleta_Dados("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "(CD_ENTRADA = " & cdEntrada & ") AND " &
                             "(CD_ITEM = " & cdItem & ")")
                ' Aggregated costs are matched by order and product code rather than by item
                ' number, so every item of this product in the order loses these rows.
                Deleta_Dados("TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS", "(CD_ORDEM_PRODUCAO = " & cdEntrada & ") AND " &
                             "(CD_PRODUTO_PRODUZIDO = " & cdProduto & ")")

                ' One row has just been removed, so the shared row counter is stepped back before
                ' Atualiza_Item runs.
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question +
                                                MsgBoxStyle.YesNo +
                                                MsgBoxStyle.DefaultButton2,
                                                My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

            End If

            Carrega_Totais_Itens()

            ' Comando 2 skips Novo's save prompt, which only runs for 0, and closes the recordset
            ' so the next save starts with AddNew.
            Novo(2)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the fields, writes one row through TbOrdemProducao_Produto, reloads it, and then
    ''' may generate consumption and aggregated costs. Nothing is written if any ErrorProvider mark
    ''' remains.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If Not btn_Salvar.Enabled Then Exit Sub

            ' Sending TAB moves focus off the control being typed in, so its leave handling can
            ' run before the fields are checked.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only marks its control. Processing continues, so all marks are
            ' collected and judged together by Verifica_ErrorProvider.
            If Not IsNumeric(txt_Produto.Text) Then _
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)

            ' OrElse skips CDbl when the text is not numeric, so "abc" is flagged without a
            ' conversion error, and "0" or "-1" are flagged by the comparison.
            If Not IsNumeric(txt_NrQuantidade_Produzida.Text) OrElse CDbl(txt_NrQuantidade_Produzida.Text) <= 0 Then _
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Produzida,
                              "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            ' The date rule applies only when the emission date parses; an empty or invalid date
            ' skips it.
            If IsDate(ed_DtEmissao.Text) Then

                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) Then Exit Sub

            End If

            ' Lot and warehouse are required only while their fields are enabled. When disabled, a
            ' non-numeric value is stored as NULL further down.
            If txt_Lote.Enabled Then

                If Not IsNumeric(txt_Lote.Text) Then _
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.",
                                  ErrorIconAlignment.MiddleLeft)

            End If

            If txt_Almoxarifado.Enabled Then

                If Not IsNumeric(txt_Almoxarifado.Text) Then _
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.",
                                  ErrorIconAlignment.MiddleLeft)

            End If

            Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)

            ' Any remaining mark stops the save here and moves focus to the first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim cSql As String

            With TbOrdemProducao_Produto

                ' State 0 is adStateClosed. The CD_ENTRADA = 0 filter is meant to return no rows
                ' and gives an updatable, pessimistically locked recordset for AddNew.
                If .State = 0 Then

                    cSql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = 0)"
                    .Open(cSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    cSql = String.Empty

                End If

                ' Without a numeric ID a new row is added, the creating user is stamped, and the
                ' next item number within this order comes from Busca_MaxItem. With an ID, the
                ' recordset is still on the row Localizar loaded, and the assignments below edit
                ' that row.
                If Not IsNumeric(lbl_ID.Text) Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA = " &
                                                 frm_Ordem_Producao.lbl_Cod.Text)

                End If

                .Fields("CD_ENTRADA").Value = ed_Entrada.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE_PRODUZIDA").Value = CDbl(txt_NrQuantidade_Produzida.Text)
                ' The requested quantity is converted without a prior check, so non-numeric text
                ' raises an exception and the Catch cancels the pending update.
                .Fields("NR_QUANTIDADE_SOLICITADA").Value = CDbl(txt_NrQuantidade_Solicidada.Text)

                If IsNumeric(txt_Lote.Text) Then
                    .Fields("CD_LOTE").Value = txt_Lote.Text
                Else
                    .Fields("CD_LOTE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Almoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' The checkbox is stored as 1 or 0, and Localizar reads it back by comparing the
                ' field to True.
                If ckbReacaoQuimica.Checked = True Then
                    TbOrdemProducao_Produto.Fields("X_TRANSFORMACAO").Value = 1
                Else
                    TbOrdemProducao_Produto.Fields("X_TRANSFORMACAO").Value = 0
                End If

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Unless X_Gravar_Produto_Lote is set, the saved item is reloaded through Localizar,
            ' which closes and reopens the recordset on the view with its computed columns.
            If Not X_Gravar_Produto_Lote Then

                If Not IsNumeric(lbl_ID.Text) Then
                    ' CD_ID is read from the recordset after Update, so the key generated for the
                    ' new row has to be visible there.
                    lbl_ID.Text = TbOrdemProducao_Produto.Fields("CD_ID").Value
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                Else
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
            Application.DoEvents()
            ' The company flag decides whether to offer consumption generation. On Yes,
            ' Ficha_Tecnica runs before the aggregated costs are saved.
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) Then
                If MsgBox("Gerar Produtos de Consumo?", MsgBoxStyle.Question +
                                                         MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Ficha_Tecnica()
                    GravarCustosAgregadosAutomatico()
                End If
            End If


            Carrega_Totais_Itens()

            ' With X_Novo_Registro_Item set, the configured "new" key is simulated so the form
            ' moves straight on to a fresh item.
            If X_Novo_Registro_Item Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            st_Status.Text = "Pronto."

        Catch ex As Exception

            ' State 1 is adStateOpen. CancelUpdate runs only when the recordset is open and on a
            ' record, so a pending AddNew or edit is discarded rather than left on the shared
            ' recordset.
            If TbOrdemProducao_Produto.State = 1 AndAlso Not TbOrdemProducao_Produto.BOF AndAlso Not TbOrdemProducao_Produto.EOF Then TbOrdemProducao_Produto.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the aggregated cost definitions for the product and saves them against this order,
    ''' using the order's total recorded cost. An empty list saves nothing, and a non-numeric
    ''' product or entry raises an exception into the Catch.
    ''' </summary>
    Private Sub GravarCustosAgregadosAutomatico()

        Try


            Dim dadosMateriaisCustosAgregados As List(Of DadosMaterialCustoAgregado)

            dadosMateriaisCustosAgregados = New Mivorio.Empresarial.Servico.IndustriaCustosAgregados(GetConnectionString()).BuscarCustosAgregadosProduto(CInt(txt_Produto.Text))

            If dadosMateriaisCustosAgregados.Count > 0 Then
                Call New Mivorio.Empresarial.Servico.IndustriaCustosAgregados(GetConnectionString()).SalvarCustosAgregadosProdutoProduzido(dadosMateriaisCustosAgregados, CInt(txt_Produto.Text), CInt(ed_Entrada.Text), BuscarValorCustoTotalApontado(CInt(ed_Entrada.Text)))
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the item numbered Codigo_Pesquisado of the current order into the form. Zero means
    ''' there is nothing to load. Type_Cast clears the fields first, so values absent from the row
    ''' stay cleared.
    ''' </summary>
    Private Sub Localizar()
        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim msSql As String = ""

            With TbOrdemProducao_Produto

                ' The recordset is closed first because Open fails on an already open ADO
                ' recordset.
                If .State = 1 Then .Close()

                msSql = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                        "WHERE (CD_ENTRADA = " & frm_Ordem_Producao.lbl_Cod.Text & ") AND " &
                        "(CD_ITEM = " & Codigo_Pesquisado & ")"

                .Open(msSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The number is reset at once, so a later call without a new value exits at the
                ' zero check.
                Codigo_Pesquisado = 0
                msSql = String.Empty

                ' When no row is found, the form stays cleared and the loading indicator is ended
                ' here because the routine returns early.
                If .RecordCount <= 0 Then

                    Controla_Botoes(4)

                    Loading_Fim(False)

                    Exit Sub

                End If

                ' Each value is copied only when it is numeric, a date or non-null, so a NULL
                ' column leaves its control as Type_Cast left it.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value

                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("CD_LOTE").Value) Then txt_Lote.Text = .Fields("CD_LOTE").Value
                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_PRODUZIDA").Value) Then txt_NrQuantidade_Produzida.Text = .Fields("NR_QUANTIDADE_PRODUZIDA").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_SOLICITADA").Value) Then txt_NrQuantidade_Solicidada.Text = .Fields("NR_QUANTIDADE_SOLICITADA").Value
                If IsNumeric(.Fields("VL_TOTAL_CUSTO_CONSUMO").Value) Then ed_VlCusto.Text = .Fields("VL_TOTAL_CUSTO_CONSUMO").Value
                If IsNumeric(.Fields("VL_UNITARIO_CUSTO_CONSUMO").Value) Then ed_VlCusto_Unitario.Text = .Fields("VL_UNITARIO_CUSTO_CONSUMO").Value

                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If TbOrdemProducao_Produto.Fields("X_TRANSFORMACAO").Value = True Then
                    ckbReacaoQuimica.Checked = True
                Else
                    ckbReacaoQuimica.Checked = False
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                If Not IsDBNull(.Fields("DS_LOTE").Value) Then lbl_Lote.Text = .Fields("DS_LOTE").Value
                If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value

            End With
            ' After the row is copied, the header and totals are refreshed and the buttons go to
            ' state 4, the same state as the not-found path.
            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order status 2 blocks a new item. Only Comando 0, the user-triggered path, checks the new
    ''' button and offers to save while an edit is in progress. Every accepted call then clears and
    ''' formats the fields and sets buttons to state 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            If frm_Ordem_Producao.ed_Status.Text = 2 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub

                If Not btn_Editar.Enabled Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question +
                                                  MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        ' Novo goes on to clear the fields after Gravar returns, whether or not
                        ' the save passed validation.
                        Gravar(0)


                    End If

                End If

            End If

            ' Closing the recordset makes the next Gravar reopen it empty and use AddNew instead
            ' of editing the previously loaded row.
            If Comando = 2 Then If TbOrdemProducao_Produto.State = 1 Then TbOrdemProducao_Produto.Close()

            Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
