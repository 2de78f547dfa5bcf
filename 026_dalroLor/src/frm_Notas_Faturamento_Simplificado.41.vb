' Saves line items of a simplified billing note, writes the sales commission rows for each item,
' updates the note's total quantity and reloads the item grid. It also brings an item back into
' the editor when its grid row is double-clicked. Saving runs through GravarItens: it checks the
' stock nature and the input fields, then writes the item by either the automatic-lot path or a
' direct GravarItem call. After that it writes the commissions and refreshes payments, totals and
' the grid. The double-click handler sets the shared fields _codigoItem, cme and Linha_Atual, and
' the save, commission and grid code reads them later.
Imports Mivorio.Empresarial.Utilitarios.Constantes
Imports Mivorio.Comum.Enumeradores
Imports Mivorio.Empresarial.NotasFaturamentos.ServicoConsulta
Imports Mivorio.Comum.Estruturas.Email
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Usuarios

Partial Public Class frm_Notas_Faturamento_Simplificado

    Inherits System.Windows.Forms.Form

#Region "Metodos"

    ''' <summary>
    ''' Writes the commission rows for the item in _codigoItem of the note in txt_Codigo, and only
    ''' when that item has no commission rows yet. If the client's own seller differs from the
    ''' form's seller and the company splits commissions, both sellers are stored without a
    ''' percentage. Otherwise each rule in the seller's commission table becomes one row with its
    ''' percentage. Rows are numbered by CD_ITEM from 1 within the item.
    ''' </summary>
    Private Sub Comissao_Vendedor_Agrupado()
        Try

            Dim _CodigoLancamento As Long = CLng(txt_Codigo.Text)
            Dim _CodigoVendedor As Long = CLng(txt_Vendedor.Text)

            ' This guard lets a repeat call for the same note and item insert nothing, so
            ' commissions are written once per item.
            If Not (Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", "CD_LANCAMENTO = " & _CodigoLancamento & " AND CD_ITEM_VENDA = " & _codigoItem)) > 0 Then
                Dim _Item As Long = 0

                ' Reads the product's subgroup, which is used later to choose the seller's
                ' subgroup-specific commission rules.
                Dim _CodigoSubGrupoProduto As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text), "", "")
                Dim ADOComissaoVendedor As New ADODB.Recordset
                Dim ADOComissaoVendedorTESTE As New ADODB.Recordset
                Dim _Select As String = ""

                frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Cliente."
                System.Windows.Forms.Application.DoEvents()
                ' Reads the seller registered on the client. A non-numeric client code becomes
                ' NULL in the filter.
                Dim _CodigoVendedorCliente As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_VENDEDOR", "TBL_ENTIDADES", "CD_ENTIDADE = " & CodigoOuNulo(txt_Cliente.Text), "", "")

                ' This is a text comparison, so "5" and "05" count as different sellers and take
                ' the split path.
                If _CodigoVendedorCliente <> txt_Vendedor.Text Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Divide Comissão."
                    System.Windows.Forms.Application.DoEvents()

                    ' Only a company flag that converts to True leads to the split. In every other
                    ' case the flow goes on to the rule-based commission below.
                    If CType(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DIVIDE_COMISSAO_VENDEDOR", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", ""), Boolean) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                        System.Windows.Forms.Application.DoEvents()

                        ' The client's seller is written only when its lookup returned a number.
                        ' It takes CD_ITEM 1 and gets no PR_COMISSAO.
                        If IsNumeric(_CodigoVendedorCliente) Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (" &
                                      "    CD_LANCAMENTO," &
                                      "                 CD_ITEM_VENDA," &
                                      "      CD_ITEM," &
                                      "    CD_VENDEDOR," &
                                      "                 CD_USUARIO," &
                                      "            CD_USUARIOAT)" &
                                      "VALUES " &
                                      "                                                (" &
                                      _CodigoLancamento & ", " _
                                      & _codigoItem & ", 1,      " _
                                      & _CodigoVendedorCliente & "," _
                                      & Codigo_Usuario & "," _
                                      & Codigo_Usuario & ")")
                            ' Records that slot 1 is taken, so the form's seller below gets
                            ' CD_ITEM 2. When the client's seller was not numeric, _Item stays 0
                            ' and the form's seller gets CD_ITEM 1.
                            _Item = 1

                        End If
                        ' The form's seller is always written on the split path, and the method
                        ' then ends without reading the percentage rules.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (" &
                                                  "    CD_LANCAMENTO," &
                                                  "                 CD_ITEM_VENDA," &
                                                  "           CD_ITEM," &
                                                  "                      CD_VENDEDOR," &
                                                  "                 CD_USUARIO," &
                                                  "            CD_USUARIOAT)" &
                                                  "VALUES " &
                                                  "                                                (" &
                                                  _CodigoLancamento & ", " _
                                                  & _codigoItem & ", " _
                                                  & _Item + 1 & ", " _
                                                  & _CodigoVendedor & "," _
                                                  & Codigo_Usuario & "," _
                                                  & Codigo_Usuario & ")")

                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedores do Cliente por SubGrupo."
                System.Windows.Forms.Application.DoEvents()
                ' Busca_Count returns how many rules this seller has that are tied to some
                ' subgroup. A non-numeric result counts as zero.
                Dim _CodigoSubGrupoComissao As String = Funcoes.Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & _CodigoVendedor & " AND CD_SUBGRUPO > 0")
                If Not IsNumeric(_CodigoSubGrupoComissao) Then
                    _CodigoSubGrupoComissao = 0
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedores do Cliente."
                System.Windows.Forms.Application.DoEvents()

                ' A seller with no rows in the commission table gets no commission rows at all.
                If Funcoes.Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & _CodigoVendedor) > 0 Then
                    With ADOComissaoVendedor
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        System.Windows.Forms.Application.DoEvents()

                        If .State = 1 Then .Close()
                        ' Asks first for rules that match the product's subgroup. When the
                        ' subgroup is not numeric the filter becomes "CD_SUBGRUPO = NULL", which
                        ' matches no rows under SQL Server's default NULL handling, so the flow
                        ' goes to the ElseIf branch.
                        _Select = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE CD_VENDEDOR = " & _CodigoVendedor & " AND CD_SUBGRUPO = " & CodigoOuNulo(_CodigoSubGrupoProduto)
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADOComissaoVendedor, _Select)
                        _Select = String.Empty

                        ' Each matching rule becomes one commission row. CD_ITEM counts up from 1
                        ' in recordset order, and CD_ENTIDADE from the rule is stored as the
                        ' seller.
                        If .RecordCount > 0 Then
                            _Item = 1
                            System.Windows.Forms.Application.DoEvents()

                            Do While Not .EOF

                                ' The percentage is turned into text in the current culture and
                                ' any comma is replaced by a dot, so the SQL gets a dot decimal.
                                ' For example, 2,5 becomes 2.5.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (" &
                                                          "    CD_LANCAMENTO," &
                                                          "                 CD_ITEM_VENDA," &
                                                          "          CD_ITEM," &
                                                          "                   CD_VENDEDOR," &
                                                          "                        CD_USUARIO," &
                                                          "            CD_USUARIOAT,           PR_COMISSAO)" &
                                                          "VALUES " &
                                                          "                                                (" &
                                                          _CodigoLancamento & ", " _
                                                          & _codigoItem & "," _
                                                          & _Item & ", " _
                                                          & .Fields("CD_ENTIDADE").Value & "," _
                                                          & Codigo_Usuario & "," _
                                                          & Codigo_Usuario & ", " _
                                                          & Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") _
                                                          & ")")

                                _Item = _Item + 1

                                .MoveNext()
                            Loop
                        ElseIf _CodigoSubGrupoComissao <= 0 Then

                            ' Reached only when no rule matched the product's subgroup and the
                            ' seller has no subgroup-tied rules. All of the seller's rules are
                            ' then applied. A seller who does have subgroup rules, but none for
                            ' this product, gets no commission rows.
                            If .State = 1 Then .Close()
                            _Select = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE CD_VENDEDOR = " & _CodigoVendedor
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADOComissaoVendedor, _Select)
                            _Select = String.Empty

                            If .RecordCount > 0 Then
                                _Item = 1

                                Do While Not .EOF

                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (" &
                                                              "    CD_LANCAMENTO," &
                                                              "                 CD_ITEM_VENDA," &
                                                              "          CD_ITEM," &
                                                              "                   CD_VENDEDOR," &
                                                              "                        CD_USUARIO," &
                                                              "            CD_USUARIOAT,           PR_COMISSAO)" &
                                                              "VALUES " &
                                                              "                                                (" &
                                                              _CodigoLancamento & ", " _
                                                              & _codigoItem & "," _
                                                              & _Item & ", " _
                                                              & .Fields("CD_ENTIDADE").Value & "," _
                                                              & Codigo_Usuario & "," _
                                                              & Codigo_Usuario & ", " _
                                                              & Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") _
                                                              & ")")

                                    _Item = _Item + 1

                                    .MoveNext()
                                Loop
                            End If

                        End If
                        ' Closes the recordset on both branches after the rows are inserted.
                        .Close()
                        ADOComissaoVendedor = Nothing
                    End With
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns text into an integer literal for SQL, or into the word NULL when it does not parse as
    ''' a Long. For example, "42" gives "42", while "", "abc" and "1,5" give "NULL".
    ''' </summary>
    Private Function CodigoOuNulo(texto As String) As String
        Dim valor As Long
        If Long.TryParse(texto, valor) Then Return valor.ToString()
        Return "NULL"
    End Function

    ''' <summary>
    ''' Checks the item fields when lots are assigned automatically and then saves the item through
    ''' GravarItem. Each failed check puts an error on its control. When any error is present, it
    ''' shows one message, moves focus to the first error and sets _camposSeremValidados. Both the
    ''' error path and the save path return False, so the caller decides by the flag.
    ''' </summary>
    Private Function AutomatizaControleLotes() As Boolean

        If Not IsNumeric(txt_Produto.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Vendedor.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' The quantity and unit value texts are compared with 0 through the language's implicit
        ' string-to-number conversion.
        If txt_NrQuantidade.Text <= 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
        If txt_VlUnitario.Text <= 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
        If CDbl(txt_VlDesconto_Item.Text) > CDbl(ed_VlTotal_Item.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Item, "Valor do Desconto não pode ser Maior que o Valor Total.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
        If CDbl(txt_PrDesconto.Text) > 100 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' The lot code is required only while the lot field is enabled, meaning the product uses
        ' lots.
        If txt_Lote.Enabled AndAlso Not IsNumeric(txt_Lote.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' Checks the whole form's error provider, so errors set before this call also stop the
        ' save.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            _camposSeremValidados = True
            Return False
        End If

        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação Automática dos Itens"
        System.Windows.Forms.Application.DoEvents()

        ' Item 0 with False is the same call the non-automatic path makes in GravarItens.
        GravarItem(0, False)

        Return False
    End Function

    ''' <summary>
    ''' Entry point for saving the item being edited. A zero stock nature (cme) stops it at once.
    ''' Otherwise it checks the lot field and the form's errors, saves the item, writes commissions,
    ''' and refreshes payments, quantity, grid and totals unless a validation failure set
    ''' _camposSeremValidados.
    ''' </summary>
    Private Sub GravarItens()

        ' cme comes from the product's CD_CME_DUF or from Busca_Natureza, as loaded in the
        ' double-click handler.
        If cme = 0 Then
            MsgBox("Produto sem Natureza de Estoque." & vbNewLine,
            MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        Else

            ' Sets or clears the lot error before the error provider is read below.
            ValidarCampoLote()

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                _camposSeremValidados = True

            Else

                ' The automatic path is taken only when the company uses lot control and a type of
                ' automatic lot search is configured.
                If _loteServico.UsaControleLoteEmpresa AndAlso _loteServico.ObterTipoBuscaLoteAutomatica <> Nothing Then
                    X_Gravar_Produto_Lote = True

                    ' AutomatizaControleLotes returns False on both of its paths, so this test
                    ' succeeds only when it found no validation errors.
                    If AutomatizaControleLotes() = False AndAlso _camposSeremValidados = False Then
                        ' _limiteLote is a one-shot signal. It is cleared here and the save ends
                        ' before any refresh.
                        If _limiteLote Then
                            _limiteLote = False
                            Exit Sub
                        End If

                        ' Refreshes on the automatic-lot path. Unlike the block below, it does not
                        ' write commissions or reload the grid, and it falls back to 0 when the
                        ' note code is empty.
                        GerarPagamentoAutomaticamente(True, False)
                        RecalcularPagamentos()
                        Codigo_Pesquisado = If(String.IsNullOrEmpty(txt_Codigo.Text), 0, txt_Codigo.Text)
                        NovoItem()
                        ValoresTotaisNota()
                        CalculaValorTotalItemValorMetragem()
                        txt_Produto.Focus()
                        AtualizarQuantidadeNota()
                        Exit Sub
                    End If
                Else
                    ' Direct save for products without automatic lots.
                    GravarItem(0, False)
                End If

                ' Commissions need numeric seller and product codes, because
                ' Comissao_Vendedor_Agrupado converts both with CLng.
                If IsNumeric(txt_Vendedor.Text) And IsNumeric(txt_Produto.Text) Then
                    Comissao_Vendedor_Agrupado()
                End If

                ' Skipped when validation failed, so the editor keeps the user's input to be
                ' corrected.
                If Not _camposSeremValidados Then
                    GerarPagamentoAutomaticamente(True, False)
                    RecalcularPagamentos()
                    ' Keeps the note code before NovoItem runs, so the refreshes that follow still
                    ' refer to this note.
                    Codigo_Pesquisado = txt_Codigo.Text
                    NovoItem()
                    AtualizarQuantidadeNota()
                    Carrega_Grid_Itens()
                    ValoresTotaisNota()
                    CalculaValorTotalItemValorMetragem()
                    pnl_Principal.AutoScroll = True
                    gbValoresTotais.Focus()
                    dgv_Detalhamento.Focus()
                    txt_Produto.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the note header's NR_QUANTIDADE to the whole part of the quantity in the editor plus
    ''' the sum of all item quantities already stored for the note. It then calls GravarMD5 on that
    ''' header row. An empty note code uses 0.
    ''' </summary>
    Private Sub AtualizarQuantidadeNota()
        Dim comando As New Text.StringBuilder
        Dim codigoLancamento As Long = If(String.IsNullOrEmpty(txt_Codigo.Text), 0, CLng(txt_Codigo.Text))

        comando.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO")
        ' Keeps only the text before the first comma, so the editor adds its whole units only. For
        ' example, "3,75" adds 3, and with items summing to 10 the header becomes 13.
        comando.AppendLine(String.Format("  SET NR_QUANTIDADE = {0} + ", Integer.Parse(txt_NrQuantidade.Text.Split(",").FirstOrDefault().ToString)))
        ' ISNULL makes a note with no items add 0 instead of turning the whole sum into NULL.
        comando.AppendLine("  ISNULL((SELECT SUM(TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE)")
        comando.AppendLine("   FROM TBL_NOTAS_FATURAMENTO_ITENS")
        comando.AppendLine(String.Format("   WHERE CD_LANCAMENTO = {0}),0)", codigoLancamento))
        comando.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", codigoLancamento))

        Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(comando.ToString)

        ' Runs after the UPDATE so that GravarMD5 works on the header row as updated.
        GravarMD5(String.Format("CD_LANCAMENTO = {0}", codigoLancamento), "TBL_NOTAS_FATURAMENTO", "")
    End Sub

    ''' <summary>
    ''' Loads the note's items into dgv_Detalhamento, newest CD_ITEM first, and selects the row in
    ''' Linha_Atual again. It also shows who authorized the discount on the first row. Errors are
    ''' passed to Trata_Erros instead of being thrown.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim Dados As New DataSet
            Dim BS As New BindingSource
            Dim strSql As Text.StringBuilder = New Text.StringBuilder

            strSql.AppendLine("SELECT CD_ITEM,")
            strSql.AppendLine("       TBL_MATERIAIS.CD_MATERIAL,")
            strSql.AppendLine("       CD_ID,")
            ' The product name comes from the invoice description or from the normal description,
            ' chosen by X_Nome_Venda_Produto.
            strSql.AppendLine(String.Format("      {0} AS DS_MATERIAL,", If(X_Nome_Venda_Produto, "TBL_MATERIAIS.DS_MATERIAL_NF", "TBL_MATERIAIS.DS_MATERIAL")))
            strSql.AppendLine("       CD_INTELIGENTE,")
            strSql.AppendLine("       DS_UNIDADE,")
            strSql.AppendLine("       ROUND(SEL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE,4) As NR_QUANTIDADE,")
            strSql.AppendLine("       ROUND(VL_UNITARIO,4) As VL_UNITARIO,")
            strSql.AppendLine("       VL_DESCONTO_ITEM,")
            strSql.AppendLine("       PR_DESCONTO,")
            strSql.AppendLine("       VL_UNITARIO,")
            ' The shown total is net of the item's own discount and its prorated share of the note
            ' discount. For example, 100 - 10 - 5 = 85.
            strSql.AppendLine("       SEL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO as VL_TOTAL,")
            strSql.AppendLine("       'Excluir' As ExcluirItem,")
            ' Converts the net total by the note's exchange rate, treating a NULL or zero rate as
            ' 1. For example, 85 at a rate of 5 gives 17.00, and 85 at a rate of 0 gives 85.00.
            strSql.AppendLine("       ROUND((SEL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO)/(CASE WHEN ISNULL(TBL_NOTAS_FATURAMENTO.VL_COTACAO,1) = 0 THEN 1 ELSE ISNULL(TBL_NOTAS_FATURAMENTO.VL_COTACAO,1) END),2) as VL_TOTAL_MOEDA,")
            ' Total capacity is the unit capacity times the quantity, rounded to 3 decimals.
            strSql.AppendLine("       ROUND((NR_CAPACIDADE* SEL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE),3) As NR_CAPACIDADE,")
            strSql.AppendLine("       SEL_NOTAS_FATURAMENTO_ITENS.CD_USUARIO_AUTORIZOU_DESCONTO As USUARIO_AUTORIZOU_DESCONTO")
            strSql.AppendLine("FROM SEL_NOTAS_FATURAMENTO_ITENS")
            strSql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
            strSql.AppendLine("INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = SEL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
            ' An empty note code loads note 0. The descending order puts the highest item code on
            ' row 0.
            strSql.AppendLine(String.Format("WHERE SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {0} ORDER BY CD_ITEM DESC", If(txt_Codigo.Text = "", 0, CLng(txt_Codigo.Text))))

            Set_Data_Pesquisa(strSql.ToString(), Dados, "SEL_NOTAS_FATURAMENTO_ITENS", 0)

            'Define Data Source do DataGridView
            dgv_Detalhamento.AutoGenerateColumns = False
            ' With AutoGenerateColumns off, only the columns defined on the grid appear, matched
            ' to this table's fields by name.
            BS.DataSource = Dados
            BS.DataMember = Dados.Tables("SEL_NOTAS_FATURAMENTO_ITENS").TableName
            dgv_Detalhamento.DataSource = BS

            ' Linha_Atual goes back to 0 on an empty grid, so the next load starts at the top.
            If dgv_Detalhamento.RowCount = 0 Then
                Linha_Atual = 0
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Brings back the selection of the row last opened by double-click, and not the
                ' default first row.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                End If
                dgv_Detalhamento.ScrollBars = ScrollBars.Vertical

                ' Reads only the first row, which holds the highest item code. The label is
                ' updated only when that value is not NULL.
                If Not IsDBNull(Dados.Tables(0).Rows(0).Item("USUARIO_AUTORIZOU_DESCONTO")) Then
                    Dim usuarioAutorizouDesconto As Object = Dados.Tables(0).Rows(0).Item("USUARIO_AUTORIZOU_DESCONTO")
                    lbl_UsuarioAutorizou_DescontoItens.Text = String.Format("{0} - {1}", usuarioAutorizouDesconto, Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_USUARIO", "TBL_USUARIOS", String.Format("CD_CODUSUARIO = {0}", usuarioAutorizouDesconto), "", ""))
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the clicked item for editing. It stores the item code in the shared fields, loads the
    ''' item's values, restores the scroll position and selection, and applies the edit permission
    ''' and lot display. It then reloads cme for the product. AcaoLocalizar stays True during the
    ''' load and is reset in Finally, including on an empty grid or an error.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With dgv_Detalhamento

                txt_Produto.Text = ""
                txt_Lote.Text = ""
                pnl_Principal.AutoScroll = True
                ' Saves the top visible row before loading the item, so the grid can scroll back
                ' to it afterwards.
                iTopRow = .FirstDisplayedScrollingRowIndex

                ' The product and lot fields are already cleared when an empty grid exits here.
                If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

                ' The same item code goes into three fields. _codigoItem is the one
                ' Comissao_Vendedor_Agrupado reads.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Codigo_Item_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                _codigoItem = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                AcaoLocalizar = True
                Carrega_Valores_Item(Codigo_Item_Pesquisado)
                LocalizarItens(Codigo_Item_Pesquisado)

                ' Restores the saved scroll position and selects the first cell of the clicked
                ' row.
                .FirstDisplayedScrollingRowIndex = iTopRow
                .Rows(Linha_Atual).Cells(0).Selected = True

                ' Runs after the item's values are loaded, so the permission decides whether the
                ' loaded fields can be edited.
                ValidarAlteracaoProduto()

                'Exibe Campos Lote
                _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, lkb_Lote, txt_Lote, lblLote, btn_Lote, True)

                ' A filled lot field clears its error by passing an empty message.
                If Not txt_Lote.Text = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Dim ADOOf_Servico As New ADODB.Recordset
                Dim _Select As String
                With ADOOf_Servico
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' ISNULL makes a product without a stock nature read as 0, which GravarItens
                    ' rejects. Busca_Natureza is used only when the product is not found.
                    _Select = String.Format("SELECT TOP 1 ISNULL(SEL_MATERIAIS.CD_CME_DUF,0) AS CD_CME_DUF FROM dbo.SEL_MATERIAIS WHERE (SEL_MATERIAIS.CD_MATERIAL = {0})", CLng(txt_Produto.Text))
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADOOf_Servico, _Select)
                    _Select = String.Empty

                    If .RecordCount > 0 Then
                        cme = .Fields("CD_CME_DUF").Value
                    Else
                        cme = Busca_Natureza()
                    End If
                    .Close()
                    ADOOf_Servico = Nothing
                End With

                ' Checks the discount fields after the product, lot and stock nature of the item
                ' are loaded.
                ValidarCamposDescontoUsuario()

            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            AcaoLocalizar = False
        End Try
    End Sub

    ''' <summary>
    ''' Turns editing of the product fields on or off from the current user's Alterar permission on
    ''' the main billing note form.
    ''' </summary>
    Private Sub ValidarAlteracaoProduto()

        Dim servico As New ControleMenusServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Usuario)
        Dim permissao As Mivorio.Empresarial.Entities.Usuarios.PermissoesUsuario = servico.ObterPermissaoUsuarioPorFormulario(Mivorio.Empresarial.Entities.Usuarios.Enum.FormularioUsuarioEnum.PrincipalNotaFaturamento)

        If permissao.Alterar Then
            HabilitarCamposProduto()
        Else
            DesabilitarCamposProduto()
        End If

    End Sub

    ''' <summary>
    ''' Enables every product field, but the unit value is enabled only for users allowed to change
    ''' billing values.
    ''' </summary>
    Private Sub HabilitarCamposProduto()
        txt_Produto.Enabled = True
        txt_NrQuantidade.Enabled = True
        txt_VlUnitario.Enabled = _usuario.AlteraValorFaturamento
        txt_Almoxarifado.Enabled = True
        txt_PrDesconto.Enabled = True
        txt_Lote.Enabled = True
        txt_VlDesconto_Item.Enabled = True
        ed_VlTotal_Item.Enabled = True
        btn_Produto.Enabled = True
        btn_Almoxarifado.Enabled = True
        btn_Lote.Enabled = True
    End Sub

#End Region

End Class
