' Validates and saves one material-consumption line of a production order, working from the form's
' text boxes. Gravar runs in a fixed order: field checks that record errors on frm_Principal's
' ErrorProvider, then stock checks chosen by the X_Valida_Estoque setting and the material's
' X_SERVICO flag, then the save itself. Materials with automatic lot search are saved through
' InserirProdutosLote; all others are written through the shared ADO recordset
' TbOrdemProducao_Consumo. lbl_ID marks editing (an id) versus inserting (blank). After saving,
' Localizar reloads the grid, Carrega_Totais_Itens refreshes totals, and
' GravarCustosAgregadosAutomatico recalculates the aggregated costs of the produced item.
Imports System.Text
Imports Mivorio.Empresarial.Servico.Industria
Imports Mivorio.Empresarial.BD.DAO.Contratos.Industria
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Entities.Estoques.Materiais.Controladores
Imports Mivorio.Empresarial.Utilitarios.FuncoesGlobais
Imports Mivorio.Empresarial.Negocios.Estoque.Industria
Imports Mivorio.Empresarial.BD.Enumeradores

Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry point for saving the current line. Each failed check stops the save by leaving early,
    ''' so nothing is written until every check has passed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' A disabled save button means the form is not in an editable state, so the call does
            ' nothing.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' Queues a Tab keystroke so focus leaves the field being edited; the DoEvents below
            ' pumps messages so that field's own handlers run before its text is read.
            SendKeys.Send("{TAB}")

            Formata_Campos(False)

            ' DoEvents lets the status bar repaint before the validation work, which can be slow.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The product check is the only one that clears its own error on success. The other
            ' checks only set errors, so an error left from an earlier attempt stays until other
            ' code clears it.
            If Not IsNumeric(txt_Produto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' CDbl of non-numeric or empty text raises a conversion error. That error goes to the
            ' generic Catch and is reported through Trata_Erros instead of the ErrorProvider.
            If CDbl(txt_NrQuantidade_Apontada.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada,
                                   "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' When the issue date is valid and Verifica_Dias_Alterar_Dados rejects it, the save
            ' ends silently here; any message comes from that function.
            If IsDate(ed_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            ' The lot is checked only when its box is enabled. A lot whose stock number returned
            ' by ObterNumeroEstoqueLote is 0 is rejected for this product, company and branch.
            If txt_Lote.Enabled Then
                If Not IsNumeric(txt_Lote.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.",
                                       ErrorIconAlignment.MiddleLeft)
                ElseIf _materialRepositorio.ObterNumeroEstoqueLote(CInt(txt_Produto.Text),
                                                                           CInt(txt_Lote.Text),
                                                                           CInt(Variaveis.Codigo_Empresa),
                                                                           CInt(Variaveis.Codigo_Filial)) = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote,
                                       "O lote não tem quantide diponível para ser usado.",
                                       ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If txt_Almoxarifado.Enabled Then
                If Not IsNumeric(txt_Almoxarifado.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado,
                                       "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

            ' An empty description label means the product code was not found when it was typed,
            ' even if the code itself is numeric.
            If lbl_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto não localizado.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            ' Unless duplicates are allowed, Verifica_Permite_Item_Duplicado checks the
            ' CD_MATERIAL column of the grid for the same product, excluding the row being edited
            ' (lbl_ID).
            If Not X_Permitir_Consumo_Duplicado Then
                Call Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)
            End If

            ' Every error set above is gathered here, so one message covers all of them and focus
            ' moves to the first field with an error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' With X_Valida_Estoque on, stock is checked in detail. Otherwise only
            ' Verifica_Estoque_Material_Sem_Natureza runs, in the Else branch below.
            If X_Valida_Estoque Then
                ValidarEstoqueAlmoxarifadoLote(CInt(txt_Produto.Text), txt_Almoxarifado.Text, txt_Lote.Text,
                                               CDec(txt_NrQuantidade_Apontada.Text), False)

                ' X_SERVICO is read from TBL_MATERIAIS for this product. Materials flagged as
                ' services skip every stock check in this branch.
                Dim materialPossuiServico As Boolean =
                        CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                                 "X_SERVICO",
                                                 "TBL_MATERIAIS", " CD_MATERIAL = " & CStr(CLng(txt_Produto.Text)), "", ""))

                If Not materialPossuiServico Then
                    Dim buscaConfiguracaoOrdemProducao =
                            _buscaOrdemProducaoServico.BuscarConfiguracaoOrdemProducao(Variaveis.Codigo_Empresa,
                                                                                       Variaveis.Codigo_Filial)
                    ' With the company and branch configured to validate against other production
                    ' orders, availability is decided by the order service. The local stock query
                    ' in the Else branch is then not used.
                    If buscaConfiguracaoOrdemProducao.ValidarEstoqueOutrasOrdensProducao Then
                        ' The requested quantity goes through CInt, so it is rounded to a whole
                        ' number before the check. An empty item or lot box is sent as 0.
                        Dim estoqueOrdemProducaoPendente =
                                _ordemProducaoServico.ValidarEstoqueDisponivelOrdemProducao(CInt(ed_Entrada.Text),
                                                                                            CInt(txt_Produto.Text),
                                                                                            CInt(IIf(String.IsNullOrEmpty _
                                                                                            (ed_Item.Text), 0,
                                                                                             ed_Item.Text)),
                                                                                            CInt(txt_NrQuantidade_Apontada.Text),
                                                                                            Variaveis _
                                                                                            .X_Controle_por_Lote <> 0,
                                                                                            CInt _
                                                                                            (IIf(
                                                                                                String.IsNullOrEmpty _
                                                                                                (txt_Lote.Text), 0,
                                                                                                txt_Lote.Text)))

                        ' The message shows current stock, quantity pending in other orders, and
                        ' their difference. For example, stock 100 and pending 30 shows a
                        ' permitted quantity of 70.
                        If Not estoqueOrdemProducaoPendente.EstoquePermitido Then
                            MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine &
                                   "Estoque Disponível: " & Format(Convert.ToDouble _
                                  (estoqueOrdemProducaoPendente.EstoqueAtualMaterial), "#,##0.00") & vbNewLine &
                                   "Ordem Producao Pendente: " & Format(Convert.ToDouble _
                                   (estoqueOrdemProducaoPendente.EstoqueOrdemProducaoPendente), "#,##0.00") &
                                   vbNewLine & "Estoque Permitido: " & Format(Convert.ToDouble _
                                   (estoqueOrdemProducaoPendente.EstoqueAtualMaterial _
                                           - estoqueOrdemProducaoPendente.EstoqueOrdemProducaoPendente),
                                    "#,##0.00"),
                                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_NrQuantidade_Apontada.Focus()
                            Exit Sub
                        End If
                    Else
                        ' Without a numeric lot, stock comes from the product as a whole; with
                        ' one, it comes from that lot.
                        Dim dsEstoque_Material As New DataSet

                        If Not IsNumeric(txt_Lote.Text) Then
                            'Valida Sem a Natureza
                            dsEstoque_Material = Get_Estoque_Produto(txt_Produto.Text, Variaveis.Codigo_Filial, "")
                        Else
                            dsEstoque_Material = Get_Estoque_Produto_Lotes(txt_Produto.Text, txt_Lote.Text, False)
                        End If

                        ' A result with no tables skips the stock check and the save goes on. A
                        ' table with no rows is handled as zero stock in the Else below.
                        If dsEstoque_Material.Tables.Count > 0 Then
                            If dsEstoque_Material.Tables(0).Rows.Count > 0 Then
                                ' The requested quantity is added to what is already booked for
                                ' the same product, so the check covers the whole order and not
                                ' just this line.
                                Dim quantidadeValidada = CDec(txt_NrQuantidade_Apontada.Text)
                                Dim codigoMaterial As Integer
                                ' Under lot control, the total already booked for this product,
                                ' lot and entry, excluding the current item, is read from the
                                ' database.
                                If Variaveis.X_Controle_por_Lote Then
                                    quantidadeValidada += Me.ObterQuantidadeLancadaLote(txt_Produto.Text,
                                                                                        txt_Lote.Text,
                                                                                        CInt(ed_Entrada.Text),
                                                                                        ed_Item.Text)
                                ElseIf dgv_Detalhamento.RowCount > 0 Then
                                    ' Without lot control, grid rows for the same material are
                                    ' summed, skipping the row whose item is being edited. For
                                    ' example, a request of 5 while editing item 2, with grid
                                    ' items 1 = 3 and 2 = 4, gives 5 + 3 = 8.
                                    For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
                                        If dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value =
                                                txt_Produto.Text Then
                                            If dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value.ToString <> ed_Item.Text Then
                                                quantidadeValidada += CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_APONTADA").Value)
                                            End If
                                        End If
                                    Next
                                End If

                                Int32.TryParse(txt_Produto.Text, codigoMaterial)

                                ' The total is compared with NR_ESTOQUE from the first row only.
                                If Convert.ToDouble(quantidadeValidada) > CDbl _
                                    (dsEstoque_Material.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) Then
                                    ' An excess blocks the save only when the material has no lot
                                    ' control or automatic lot search is Nenhum. With automatic
                                    ' lot search active, the save goes on.
                                    If Not _loteServico.UsaControleLote(codigoMaterial) OrElse
                                       _loteServico.ObterTipoBuscaLoteAutomatica =
                                       TipoBuscaAutomaticaLote.Nenhum Then
                                        MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine &
                                               "Quantidade Disponível: " &
                                               Format(CDbl(dsEstoque_Material.Tables(0).Rows(0).Item(
                                                            "NR_ESTOQUE").ToString), "Standard") & vbNewLine &
                                               "Quantidade Solicitada: " & Format(Convert.ToDouble(quantidadeValidada),
                                                                                  "Standard"),
                                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        txt_NrQuantidade_Apontada.Focus()
                                        Exit Sub
                                    End If

                                End If

                                ' A snapshot of the first stock row is built, using 0 or Nothing
                                ' wherever a column is DBNull. It supplies the stock figure and
                                ' the product code and description for the warning below.
                                Dim estoqueAlmoxarifado As New Mivorio.Empresarial.Entities.Materiais.MaterialEstoqueAlmoxarifado() With _
                                    {
                                        .CodigoMaterial =
                                        If(dsEstoque_Material.Tables(0).Rows(0).Item("CD_MATERIAL") IsNot DBNull.Value,
                                           Convert.ToInt32(dsEstoque_Material.Tables(0).Rows(0).Item("CD_MATERIAL")),
                                           0),
                                        .NumeroEstoque =
                                        If(dsEstoque_Material.Tables(0).Rows(0).Item("NR_ESTOQUE") IsNot DBNull.Value,
                                           Convert.ToDecimal(dsEstoque_Material.Tables(0).Rows(0).Item("NR_ESTOQUE")),
                                           0),
                                        .DataUltimaCompra =
                                        If(
                                            dsEstoque_Material.Tables(0).Rows(0).Item("DT_ULTIMA_COMPRA") IsNot _
                                            DBNull.Value,
                                            Convert.ToDateTime(dsEstoque_Material.Tables(0).Rows(0).Item(
                                                                   "DT_ULTIMA_COMPRA")), Nothing),
                                        .ValorUltimaCompra =
                                        If(
                                            dsEstoque_Material.Tables(0).Rows(0).Item("VL_ULTIMA_COMPRA") IsNot _
                                            DBNull.Value,
                                            Convert.ToDecimal(
                                                dsEstoque_Material.Tables(0).Rows(0).Item("VL_ULTIMA_COMPRA")), 0),
                                        .ValorCustoMedio =
                                        If(
                                            dsEstoque_Material.Tables(0).Rows(0).Item("VL_CUSTO_MEDIO") IsNot _
                                            DBNull.Value,
                                            Convert.ToDecimal(
                                                dsEstoque_Material.Tables(0).Rows(0).Item("VL_CUSTO_MEDIO")), Nothing),
                                        .DescricaoMaterial = If(dsEstoque_Material.Tables(0).Rows(0).Item("DS_MATERIAL") IsNot _
                                                                DBNull.Value,
                                                                dsEstoque_Material.Tables(0).Rows(0).Item(
                                                                    "DS_MATERIAL").ToString, String.Empty)
                                    }

                                ' Zero or negative stock always blocks, even when the total above
                                ' passed. This can happen when only automatic lot search let an
                                ' excess through.
                                If estoqueAlmoxarifado IsNot Nothing AndAlso
                               estoqueAlmoxarifado.NumeroEstoque <= 0 Then
                                    Me.RetornarAvisoMaterialAlmoxarifadoSaldoNegativo(estoqueAlmoxarifado,
                                                                      CDec(txt_NrQuantidade_Apontada.Text))
                                    Exit Sub
                                End If
                            Else
                                ' No stock row for the product or lot is reported as 0 available.
                                MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine &
                               "Quantidade Disponível: " & Format(CDbl("0"),
                                                                  "Standard") & vbNewLine &
                               "Quantidade Solicitada: " & Format(CDbl(txt_NrQuantidade_Apontada.Text), "Standard"),
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                txt_NrQuantidade_Apontada.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Else
                ' With detailed validation off, non-service materials still go through
                ' Verifica_Estoque_Material_Sem_Natureza, given the quantity and lot as typed.
                Dim materialPossuiServico =
                        CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_SERVICO",
                                                 "TBL_MATERIAIS", " CD_MATERIAL = " & CStr(CLng(txt_Produto.Text)), "", ""))

                If Not materialPossuiServico Then
                    Verifica_Estoque_Material_Sem_Natureza(CLng(txt_Produto.Text), Variaveis.Codigo_Filial,
                                                           txt_NrQuantidade_Apontada.Text,
                                                           txt_Lote.Text)
                End If
            End If


            Formata_Campos(False)
            Dim codigoMaterial2 As Integer
            Int32.TryParse(txt_Produto.Text, codigoMaterial2)
            ' Lot-controlled materials with automatic lot search are saved through
            ' InserirProdutosLote. Every other material goes through the recordset in the Else
            ' branch.
            If _loteServico.UsaControleLote(codigoMaterial2) AndAlso
               _loteServico.ObterTipoBuscaLoteAutomatica <> TipoBuscaAutomaticaLote.Nenhum Then
                ' CodigoLancamento is taken from the open frm_Ordem_Producao form, so that form
                ' must be loaded. A non-numeric substitute product is sent as 0.
                Dim produto As New Produto()
                produto.CodigoItemProduzido = CInt(ed_Item_Producao.Text)
                produto.CodigoMaterial = CInt(txt_Produto.Text)
                produto.DescricaoMaterial = lbl_Produto.Text
                produto.Unidade = lbl_Unidade.Text
                produto.NumeroQuantidade = CDbl(txt_NrQuantidade_Apontada.Text)
                produto.CustoMedio = CDbl(ed_VlCusto_Medio.Text)
                produto.ValorCustoTotalQuantidade = CDbl(txt_VlCusto_Apontado.Text)
                produto.CodigoItemSubstituido =
                    CInt(IIf(IsNumeric(txt_Produto_Substituto.Text), txt_Produto_Substituto.Text, 0))
                produto.CodigoLote = CInt(txt_Lote.Text)
                produto.Observacao = txt_OBS.Text
                produto.CodigoLancamento = CInt(frm_Ordem_Producao.lbl_Cod.Text)
                produto.CodigoId = CInt(If(IsNumeric(lbl_ID.Text), lbl_ID.Text, 0))

                Dim inserirProdutosLoteNegocio As New InserirProdutosLote(produto)
                Dim idProduto As Decimal = 0

                ' A positive id updates the existing line; 0 (blank or non-numeric label) inserts
                ' a new one.
                If produto.CodigoId > 0 Then
                    idProduto = CDec(inserirProdutosLoteNegocio.AtualizarProduto())
                Else
                    idProduto = CDec(inserirProdutosLoteNegocio.InserirProdutos())
                End If

                ' The Decimal returned by the business call is written into the quantity box.
                txt_NrQuantidade_Apontada.Text = CStr(idProduto)
                txt_Lote.Text = ""
                lbl_Lote.Text = ""
                Call Carrega_Totais_Itens()
                loteIndisponivel = ""

                ' Lot availability is rechecked and lot data reloaded for the entry before the
                ' grid is refreshed by Localizar.
                Call VerificarDisponibilidadeLote(CInt(Me.ed_Entrada.Text))

                Call CarregarDadosLote(Me.ed_Entrada.Text, Me.txt_Produto.Text, Me.txt_Lote.Text, Me.lbl_Lote.Text,
                                       Me.LotesIndisponiveis, "TBL_ORDEM_PRODUCAO_CONSUMO", True, False, Nothing)
                Controla_Botoes(1)

                Localizar()

                ' Clears the editing fields so the next line starts as an insert, because lbl_ID
                ' is now blank.
                lbl_ID.Text = ""
                txt_Lote.Text = ""
                lbl_Lote.Text = ""
                txt_VlCusto_Apontado.Text = CStr(0)
                lbl_Unidade.Text = ""
                txt_Produto.Text = ""
                lbl_Produto.Text = ""
                Call Formata_Campos(False)
            Else
                ' Writes straight to TBL_ORDEM_PRODUCAO_CONSUMO through the form's recordset.
                Loading_Inicia(False)
                Dim vSql As String

                With TbOrdemProducao_Consumo
                    ' State 0 means the recordset is closed. The CD_ENTRADA = 0 filter only serves
                    ' to open the table with a dynamic, pessimistically locked cursor that can
                    ' take AddNew.
                    If .State = 0 Then
                        vSql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = 0)"
                        .Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        vSql = String.Empty
                    End If

                    ' No AddNew is made when lbl_ID holds an id, so the fields below overwrite
                    ' whatever row the recordset is on. That row must already be the one for
                    ' lbl_ID.
                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                        'Busca Código do item 
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_PRODUCAO_CONSUMO",
                                                     "CD_ENTRADA = " & CStr(CLng(frm_Ordem_Producao.lbl_Cod.Text)) &
                                                     " AND CD_ITEM_PRODUZIDO = " & CStr(CLng(ed_Item_Producao.Text)))
                    End If

                    ' The item number from Busca_MaxItem for a new row is written back into
                    ' ed_Item before these assignments, so CD_ITEM gets it.
                    .Fields("CD_ENTRADA").Value = ed_Entrada.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_ITEM_PRODUZIDO").Value = ed_Item_Producao.Text
                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                    .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                    .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                    .Fields("NR_QUANTIDADE_APONTADA").Value = CDbl(txt_NrQuantidade_Apontada.Text)
                    .Fields("NR_QUANTIDADE_FT").Value = CDbl(ed_NrQuantidade_FT.Text)
                    .Fields("VL_CUSTO_MEDIO").Value = CDbl(ed_VlCusto_Medio.Text)
                    .Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value = CDbl(txt_VlCusto_Apontado.Text)
                    .Fields("VL_CUSTO_TOTAL_QUANTIDADE_FT").Value = CDbl(ed_VlCustoFT.Text)
                    ' Optional columns are stored as DBNull when their box is not numeric or, for
                    ' the note, blank after Trim.
                    .Fields("CD_ITEM_SUBSTITUTO").Value = IIf(IsNumeric(txt_Produto_Substituto.Text),
                                                              txt_Produto_Substituto.Text, DBNull.Value)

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

                    ' The update time comes from the server clock, not the workstation's.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    ' Update commits the added or edited row. A failure before or during it
                    ' reaches the Catch, which cancels the pending edit.
                    .Update()
                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' When X_Gravar_Produto_Lote is set, the grid is not reloaded and lbl_ID is not
                ' filled from the new row.
                If Variaveis.X_Gravar_Produto_Lote = False Then
                    If Not IsNumeric(lbl_ID.Text) Then

                        ' For a new row, the CD_ID read back after Update is put into lbl_ID, so
                        ' the next save of this line becomes an edit.
                        lbl_ID.Text = CStr(TbOrdemProducao_Consumo.Fields("CD_ID").Value)

                        Variaveis.Codigo_Pesquisado = ed_Item.Text
                        Localizar()

                    Else
                        Variaveis.Codigo_Pesquisado = ed_Item.Text
                        Localizar()
                    End If
                End If

                ' Aggregated costs are recalculated after every recordset save, then totals are
                ' refreshed; errors there are reported inside GravarCustosAgregadosAutomatico.
                GravarCustosAgregadosAutomatico()
                Call Carrega_Totais_Itens()
            End If

        Catch ex As Mivorio.Empresarial.Entities.Excecoes.EstoqueExcessao
            ' EstoqueExcessao is shown as a plain warning, with no recordset rollback.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

        Catch Ex As Exception
            ' State 1 means the recordset is open. When it is on a row, CancelUpdate discards a
            ' half-filled AddNew or edit, so a failed save does not leave pending changes for the
            ' next Update.
            If TbOrdemProducao_Consumo.State = 1 AndAlso Not TbOrdemProducao_Consumo.BOF AndAlso Not TbOrdemProducao_Consumo.EOF Then TbOrdemProducao_Consumo.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a four-line warning with available stock, requested quantity and product code and
    ''' description, shown with an OK button.
    ''' </summary>
    Private Sub RetornarAvisoMaterialAlmoxarifadoSaldoNegativo(estoqueAlmoxarifado As Mivorio.Empresarial.Entities.Materiais.MaterialEstoqueAlmoxarifado,
                          quantidadeApontada As Decimal)
        Dim sb As New Text.StringBuilder()
        sb.AppendLine(
            "Quantidade Solicitada Indisponível no Estoque.")
        sb.AppendLine(String.Format("Estoque Disponível: {0}",
                                    estoqueAlmoxarifado.NumeroEstoque))
        sb.AppendLine(String.Format("Quantidade Solicitada: {0}",
                                    quantidadeApontada))
        sb.AppendLine(
            String.Format("PRODUTO: {0} - {1}", estoqueAlmoxarifado.CodigoMaterial, estoqueAlmoxarifado.DescricaoMaterial))
        MessageBox.Show(sb.ToString(), "Mivorio Empresarial", MessageBoxButtons.OK)
    End Sub


    ''' <summary>
    ''' Same warning layout as the method above, but the requested quantity, code and description
    ''' come from a MaterialConsumo, and the available stock is passed in separately.
    ''' </summary>
    Private Sub RetornarAvisoEstoqueNegativo(estoqueDisponivel As Decimal, materialEstoqueNegativo As Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
        Dim sb As New Text.StringBuilder()
        sb.AppendLine(
            "Quantidade Solicitada Indisponível no Estoque.")
        sb.AppendLine(String.Format("Estoque Disponível: {0}",
                                    estoqueDisponivel))
        sb.AppendLine(String.Format("Quantidade Solicitada: {0}",
                                    materialEstoqueNegativo.NumeroQuantidadeApontada))
        sb.AppendLine(
            String.Format("PRODUTO: {0} - {1}", materialEstoqueNegativo.CodigoMaterial, materialEstoqueNegativo.DescricaoMaterial))
        MessageBox.Show(sb.ToString(), "Mivorio Empresarial", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Returns the total NR_QUANTIDADE_APONTADA already booked for a material and lot within one
    ''' entry, leaving out the item being edited.
    ''' </summary>
    Private Function ObterQuantidadeLancadaLote(ByVal codigoMaterial As String,
                                                ByVal codigoLote As String,
                                                ByVal codigoLancamento As Integer,
                                                ByVal codigoItem As String) As Double

        Dim sqlQuantidadeLancada As New StringBuilder

        ' ISNULL turns an empty SUM into 0, so a lot with no booked lines returns 0 instead of
        ' NULL.
        sqlQuantidadeLancada.AppendLine("SELECT ISNULL(SUM(NR_QUANTIDADE_APONTADA), 0) ")
        sqlQuantidadeLancada.AppendLine("  FROM TBL_ORDEM_PRODUCAO_CONSUMO ")
        sqlQuantidadeLancada.AppendLine(String.Format("WHERE CD_MATERIAL = {0}", CLng(codigoMaterial)))
        ' Codes go through CLng before being put into the SQL text, so non-numeric text raises a
        ' conversion error. An empty lot is compared with the '' literal.
        sqlQuantidadeLancada.AppendLine(String.Format("	AND CD_LOTE = {0}", If(codigoLote = "", "''", CStr(CLng(codigoLote)))))
        sqlQuantidadeLancada.AppendLine(String.Format("	AND CD_ENTRADA = {0}", codigoLancamento))

        ' An empty item code means a new line, so no row is excluded. For example, entry 12 with
        ' lines item 1 = 2.5 and item 2 = 4 gives 2.5 when editing item 2, and 6.5 for a new line.
        If codigoItem <> "" Then
            sqlQuantidadeLancada.AppendLine(String.Format("	AND CD_ITEM <> {0}", CLng(codigoItem)))
        End If

        ' The scalar sum is read as Decimal through RepositorioBase and returned as Double, so it
        ' can be added to the caller's quantity.
        Return Convert.ToDouble(CType(New Mivorio.Empresarial.Repositorio.RepositorioBase(), Mivorio.Empresarial.DBO.RepositorioBase).BuscarPorQuery(Of Decimal)(sqlQuantidadeLancada.ToString()))
    End Function

    ''' <summary>
    ''' Recalculates aggregated costs of the produced item from the total cost booked on the entry.
    ''' It is called after the consumption line has been saved.
    ''' </summary>
    Private Sub GravarCustosAgregadosAutomatico()
        Try

            Dim custosAgregados = New IndustriaCustosAgregados(GetConnectionString()).BuscarCustosAgregadosProduto(CInt(lbl_Cod_Produto_Producao.Text))

            ' Costs are saved only when the produced product has aggregated costs configured. The
            ' total booked cost of the entry is read first and passed along.
            If (custosAgregados.Count > 0) Then
                Dim valorCustoTotalApontado As Decimal = Funcoes.BuscarValorCustoTotalApontado(CInt(ed_Entrada.Text))
                Call New IndustriaCustosAgregados(GetConnectionString()).SalvarCustosAgregadosProdutoProduzido(custosAgregados, CInt(lbl_Cod_Produto_Producao.Text), CInt(ed_Entrada.Text), valorCustoTotalApontado)
            End If

        Catch ex2 As Exception
            ' Errors are reported and not rethrown, so a cost failure does not undo or stop the
            ' consumption save that came before.
            Call Trata_Erros(ex2.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
