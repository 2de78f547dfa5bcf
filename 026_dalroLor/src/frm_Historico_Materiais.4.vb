' Searches a material's movements across several kinds of documents, one method per kind:
' requisitions, service orders, stock counts, sale-price history, purchase orders, point-of-sale
' receipts, pre-sales and production entries. Each method reads the shared filter boxes on the
' form (entity, company, branch, product, final date, serial and, in some methods, status). It
' builds a SQL WHERE clause as text, fills a dataset through Procedures.Set_Data_Pesquisa and
' binds that dataset to its own grid. Every method points the single nav_Bar at its BindingSource,
' so the navigator follows whichever search ran last. All methods except GetContagemEstoque wrap
' this work in a Try block that resets the loading indicator and status bar and reports errors
' through Procedures.Trata_Erros.
Partial Public Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

#Region "Procedures"
    ''' <summary>
    ''' Loads requisition rows into Ds_Requisicao and shows them in dgv_Requisicoes, newest emission
    ''' date first. Unlike the service-order, stock-count, price-history and purchase-order
    ''' searches, it shows no message when nothing is found.
    ''' </summary>
    Private Sub Get_Requisicao()

        Try

            ' The status text is set and DoEvents is run before the query so the status bar can
            ' repaint before the search blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Requisições do Material."
            Application.DoEvents()

            Dim ls_Complemento As String = ""

            ' This base condition is always true, so every optional filter below can start with "
            ' AND ". For example, company 1 and product 55 give (CD_REQUISICAO > 0) AND
            ' (CD_EMPRESA = 1) AND (CD_MATERIAL = 55).
            ls_Complemento = "(CD_REQUISICAO > 0)"

            ' A box is used only when IsNumeric accepts its text. An empty or non-numeric box adds
            ' no condition, and accepted text goes into the SQL exactly as typed.
            If IsNumeric(txt_Entidade.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            If IsNumeric(txt_Produto.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            If IsDate(txt_DtFinal.Text) Then
                ' Style 23 turns DT_EMISSAO into yyyy-mm-dd text with the time dropped, and both
                ' bounds use the same text form. BETWEEN is inclusive, so records on the first and
                ' last day are kept whatever their time. This filter is added only when the final
                ' date is valid. An initial date that is not a date gives no lower bound.
                ls_Complemento = ls_Complemento & " AND " & "(CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            '-------------------------
            'Pesquisa por numero de serie
            '-------------------------
            If Trim(txt_Serie.Text) <> "" Then
                ' A typed serial number replaces the whole filter built so far with the result of
                ' Verifica_Numero_Serie. The entity, company, branch, product and date conditions
                ' above then no longer apply to this search.
                ls_Complemento = Verifica_Numero_Serie()
            End If

            Dim lo_Cmd As New ADODB.RecordsetClass
            ' Loading_Inicia is paired with Loading_Fim on both the success path and the Catch
            ' path.
            Procedures.Loading_Inicia(False)

            ' Empties the form-level dataset before it is refilled, because the same dataset stays
            ' bound to the grid between searches.
            Ds_Requisicao.Clear()

            ' The third argument names the table that is looked up just below. If the two names
            ' differ, Tables returns Nothing, reading TableName throws, and the error is handled
            ' by the Catch.
            Procedures.Set_Data_Pesquisa("SELECT CD_REQUISICAO, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DS_ENTIDADE, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, NR_FATOR_CONVERSAO, NR_QUANTIDADE, VL_UNITARIO FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_REQUISICAO WHERE (" & ls_Complemento & ") ORDER BY DT_EMISSAO DESC", Ds_Requisicao, "SEL_PESQUISA_HISTORICO_MATERIAIS_REQUISICAO", 0)
            Bs_Requisicao.DataSource = Ds_Requisicao
            Bs_Requisicao.DataMember = Ds_Requisicao.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_REQUISICAO").TableName

            ' nav_Bar is shared by all searches, so binding it here makes it move through the
            ' requisition grid until another search runs.
            nav_Bar.BindingSource = Bs_Requisicao
            dgv_Requisicoes.DataSource = Bs_Requisicao

            Procedures.Loading_Fim(False)
            Dim l_Mensagem As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The Catch repeats the cleanup from the success path so the loading indicator and
            ' status bar do not stay busy. The text passed to Trata_Erros includes the name of the
            ' failing method, taken by reflection.
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Procedures.Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as Get_Requisicao but for service orders. Here the entity box filters
    ''' CD_CLIENTE, a status filter is added, and an empty result shows a message while a non-empty
    ''' one moves focus to the grid.
    ''' </summary>
    Private Sub Get_Ordem_Servico()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordens de Serviço do Material."
            Application.DoEvents()

            Dim ls_Complemento As String = "(CD_ORDEM > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            If IsNumeric(txt_Produto.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            If IsDate(txt_DtFinal.Text) Then
                ' Uses the same inclusive, day-level comparison on DT_EMISSAO as the requisition
                ' search.
                ls_Complemento = ls_Complemento & " AND " & "(CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            '-------------------------
            'Pesquisa por numero de serie
            '-------------------------
            If Trim(txt_Serie.Text) <> "" Then
                ' As in the other searches, a serial number discards the filters built above.
                ls_Complemento = Verifica_Numero_Serie()
            End If

            ' This is appended after the serial-number replacement, so a nonzero txt_Status still
            ' narrows the result when a serial is typed. A value of zero adds no status condition.
            If txt_Status <> 0 Then
                ls_Complemento = ls_Complemento & " AND " & "(CD_STATUS = " & txt_Status & ")"
            End If

            Dim lo_Cmd As New ADODB.RecordsetClass
            Procedures.Loading_Inicia(False)

            Ds_Ordem_Servico.Clear()

            Procedures.Set_Data_Pesquisa("SELECT CD_ORDEM, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DS_CLIENTE, NR_QUANTIDADE, VL_UNITARIO, DS_TERCEIRO, CD_STATUS, DS_STATUS, CD_STATUS_SITUACAO, DS_SITUACAO FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_SERVICO WHERE (" & ls_Complemento & ") ORDER BY DT_EMISSAO DESC", Ds_Ordem_Servico, "SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_SERVICO", 0)
            Bs_Ordem_Servico.DataSource = Ds_Ordem_Servico
            Bs_Ordem_Servico.DataMember = Ds_Ordem_Servico.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_SERVICO").TableName

            nav_Bar.BindingSource = Bs_Ordem_Servico
            dgv_Ordem_Servico.DataSource = Bs_Ordem_Servico

            ' RowCount is read after the grid is bound, so it counts the rows just loaded. A zero
            ' count shows the message instead of moving focus.
            If dgv_Ordem_Servico.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & ControlChars.Cr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                dgv_Ordem_Servico.Focus()
            End If

            Procedures.Loading_Fim(False)
            Dim l_Mensagem As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Procedures.Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lists stock-count records with CD_STATUS equal to 2, filtered by company, branch, date and
    ''' product. There is no entity or serial filter. The query is built with a StringBuilder, and
    ''' each appended clause ends in a space so the next one can follow directly. Each call uses a
    ''' new local DataSet and BindingSource instead of form-level fields.
    ''' </summary>
    Private Sub GetContagemEstoque()

        Dim sb As New Text.StringBuilder()

        sb.Append("SELECT ESTOQUE.CD_LANCAMENTO AS CD_LANCAMENTO_CONTAGEM, ESTOQUE.CD_FILIAL AS CD_FILIAL_CONTAGEM, ESTOQUE.DT_LANCAMENTO AS DT_LANCAMENTO_CONTAGEM, ESTOQUE.DS_OBS AS DS_OBS_CONTAGEM ")
        sb.Append("FROM TBL_MATERIAIS_CONTAGEM_ESTOQUE ESTOQUE ")
        sb.Append(String.Format("WHERE ESTOQUE.CD_STATUS = {0} ", 2))

        If IsNumeric(txt_Empresa.Text) Then
            sb.Append(String.Format("AND ESTOQUE.CD_EMPRESA = {0} ", txt_Empresa.Text))
        End If

        If IsNumeric(txt_Filial.Text) Then
            sb.Append(String.Format("AND ESTOQUE.CD_FILIAL = {0} ", txt_Filial.Text))
        End If

        If IsDate(txt_DtFinal.Text) Then
            ' Uses the same inclusive, day-level text comparison as the other searches, here on
            ' DT_LANCAMENTO. Both bounds are passed through String.Format.
            sb.Append(String.Format("AND (CONVERT(VARCHAR, ESTOQUE.DT_LANCAMENTO, 23) BETWEEN CONVERT(VARCHAR, '{0}', 102) AND CONVERT(VARCHAR, '{1}', 102)) ", Data_Inicial_Filtro(), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")))
        End If

        If IsNumeric(txt_Produto.Text) Then
            ' Product is matched through the items table. A count is kept when any of its items
            ' has the given material, and the IN test means a count with several matching items
            ' still appears only once.
            sb.Append(String.Format("AND CD_LANCAMENTO IN(SELECT DISTINCT CD_LANCAMENTO FROM TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS ITENS WHERE ITENS.CD_MATERIAL = {0})", txt_Produto.Text))
        End If

        ' The leading space separates ORDER BY from the product subquery, whose clause ends in a
        ' closing parenthesis with no trailing space.
        sb.Append(" ORDER BY DT_CADASTRO DESC")

        Dim lo_Cmd As New ADODB.RecordsetClass
        Procedures.Loading_Inicia(False)

        ' New objects are created on each call, and the grid and navigator are rebound to them, so
        ' earlier results need no clearing.
        Dim ds As New DataSet()
        Dim bs As New BindingSource()

        Procedures.Set_Data_Pesquisa(sb.ToString, ds, "TBL_MATERIAIS_CONTAGEM_ESTOQUE", 0)

        bs.DataSource = ds
        bs.DataMember = ds.Tables("TBL_MATERIAIS_CONTAGEM_ESTOQUE").TableName

        nav_Bar.BindingSource = bs
        dgvContagemEstoque.DataSource = bs

        ' With no rows, a message asks the user to check the criteria; otherwise focus moves to
        ' the stock-count grid.
        If dgvContagemEstoque.RowCount = 0 Then
            MsgBox("Nenhum Registro Localizado." & ControlChars.Cr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
        Else
            dgvContagemEstoque.Focus()
        End If

        Procedures.Loading_Fim(False)

    End Sub

    ''' <summary>
    ''' Loads sale-price history rows from SEL_MATERIAIS_HISTORICO_MARKUP, most recently updated
    ''' first. Only the product, date and serial filters apply; the entity, company and branch boxes
    ''' are not read here.
    ''' </summary>
    Private Sub Get_Historico_Vl_Venda()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordens de Serviço do Material."
            Application.DoEvents()

            Dim ls_Complemento As String = ""

            ' The base condition keeps only rows with a positive CD_MATERIAL and a non-negative
            ' CD_ORIGEM. Optional filters are then appended with " AND ".
            ls_Complemento = "(CD_MATERIAL > 0) AND (CD_ORIGEM >= 0)"

            If IsNumeric(txt_Produto.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            If IsDate(txt_DtFinal.Text) Then
                ' The date range is tested against DT_ATUALIZACAO rather than an emission date.
                ' The day-level inclusive comparison is the same as in the other searches.
                ls_Complemento = ls_Complemento & " AND " & "(CONVERT(VARCHAR, DT_ATUALIZACAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            '-------------------------
            'Pesquisa por numero de serie
            '-------------------------
            If Trim(txt_Serie.Text) <> "" Then
                ' When a serial is typed, the serial filter replaces the product and date
                ' conditions, including the base condition on CD_MATERIAL and CD_ORIGEM.
                ls_Complemento = Verifica_Numero_Serie()
            End If

            Dim lo_Cmd As New ADODB.RecordsetClass
            Procedures.Loading_Inicia(False)

            Ds_Historico_Vl_Venda.Clear()

            ' SELECT * means the grid's columns follow whatever columns the view returns.
            Procedures.Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_HISTORICO_MARKUP WHERE (" & ls_Complemento & ") ORDER BY DT_ATUALIZACAO DESC", Ds_Historico_Vl_Venda, "SEL_MATERIAIS_HISTORICO_MARKUP", 0)
            Bs_Historico_Vl_Venda.DataSource = Ds_Historico_Vl_Venda
            Bs_Historico_Vl_Venda.DataMember = Ds_Historico_Vl_Venda.Tables("SEL_MATERIAIS_HISTORICO_MARKUP").TableName

            nav_Bar.BindingSource = Bs_Historico_Vl_Venda
            dgv_Historico_Vl_Venda.DataSource = Bs_Historico_Vl_Venda

            ' An empty result shows the message; otherwise focus moves to the price-history grid.
            If dgv_Historico_Vl_Venda.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & ControlChars.Cr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                dgv_Historico_Vl_Venda.Focus()
            End If

            Procedures.Loading_Fim(False)
            Dim l_Mensagem As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Procedures.Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Searches purchase orders. Unlike the other searches, it sorts by emission date ascending,
    ''' oldest first. It has no serial-number step, so every numeric box, the date range and the
    ''' status box all apply together.
    ''' </summary>
    Private Sub Get_Ordem_Compra()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Compra do Material."
            Application.DoEvents()

            Dim ls_Complemento As String = "(CD_ORDEM_COMPRA > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            If IsNumeric(txt_Produto.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            If IsDate(txt_DtFinal.Text) Then
                ls_Complemento = ls_Complemento & " AND " & "(CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' A nonzero txt_Status restricts the result to that CD_STATUS; zero leaves the status
            ' unfiltered.
            If txt_Status <> 0 Then
                ls_Complemento = ls_Complemento & " AND " & "(CD_STATUS = " & txt_Status & ")"
            End If

            Dim lo_Cmd As New ADODB.RecordsetClass
            Procedures.Loading_Inicia(False)

            Ds_OrdemCompra.Clear()

            Procedures.Set_Data_Pesquisa("SELECT CD_ORDEM_COMPRA, CD_FILIAL, CD_COTACAO, CD_MOEDA, DS_MOEDA, DS_OBS, DS_FRETE, CD_EMPRESA, DT_EMISSAO, DT_ENTREGA_PREVISTA, DT_RECEBIMENTO, NR_NOTA_FISCAL_COMPRA, DS_ENTIDADE, VL_CUSTO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, NR_FATOR_CONVERSAO, NR_QUANTIDADE, VL_UNITARIO, CD_STATUS, DS_STATUS FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_COMPRA WHERE (" & ls_Complemento & ") ORDER BY DT_EMISSAO", Ds_OrdemCompra, "SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_COMPRA", 0)
            Bs_OrdemCompra.DataSource = Ds_OrdemCompra
            Bs_OrdemCompra.DataMember = Ds_OrdemCompra.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_COMPRA").TableName

            nav_Bar.BindingSource = Bs_OrdemCompra
            dgv_OrdemCompra.DataSource = Bs_OrdemCompra

            ' The result is checked on the bound grid, as in the service-order search.
            If dgv_OrdemCompra.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & ControlChars.Cr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                dgv_OrdemCompra.Focus()
            End If

            Procedures.Loading_Fim(False)
            Dim l_Mensagem As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Procedures.Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Searches point-of-sale receipts. There is no serial-number filter and no message when the
    ''' result is empty. The conditions excluding cancelled receipts and cancelled items are
    ''' appended after every optional filter, so they apply to every search made here.
    ''' </summary>
    Private Sub Get_PDV()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cupom Fiscal do Material."
            Application.DoEvents()

            Dim ls_Complemento As String = "(CD_PDV > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            If IsNumeric(txt_Produto.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            If IsDate(txt_DtFinal.Text) Then
                ls_Complemento = ls_Complemento & " AND " & "(CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'Apenas itens que nao foram excluídos
            ls_Complemento = ls_Complemento & " AND " & "(DS_STATUS != 'CANCELADO')" & " AND " & "(X_ITEM_CANCELADO = 0)"

            Dim lo_Cmd As New ADODB.RecordsetClass
            Procedures.Loading_Inicia(False)

            Ds_PDV.Clear()

            ' NR_SERIE is returned for display only; the serial box does not filter this query.
            Procedures.Set_Data_Pesquisa("SELECT CD_PDV, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DS_STATUS, NR_SERIE, DS_ENTIDADE, NR_CUPOM_FISCAL, NR_QUANTIDADE, VL_UNITARIO FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_PDV WHERE (" & ls_Complemento & ") ORDER BY DT_EMISSAO DESC", Ds_PDV, "SEL_PESQUISA_HISTORICO_MATERIAIS_PDV", 0)

            Bs_PDV.DataSource = Ds_PDV
            Bs_PDV.DataMember = Ds_PDV.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_PDV").TableName

            nav_Bar.BindingSource = Bs_PDV
            dgv_PDV.DataSource = Bs_PDV

            Procedures.Loading_Fim(False)
            Dim l_Mensagem As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Procedures.Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Searches pre-sales using only the entity, company, branch, product and date filters. It has
    ''' no serial or status step and shows no message when the result is empty.
    ''' </summary>
    Private Sub Get_Pre_Venda()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pre-Venda do Material."
            Application.DoEvents()

            Dim ls_Complemento As String = "(CD_PRE_VENDA > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            If IsNumeric(txt_Produto.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            If IsDate(txt_DtFinal.Text) Then
                ls_Complemento = ls_Complemento & " AND " & "(CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim lo_Cmd As New ADODB.RecordsetClass
            Procedures.Loading_Inicia(False)

            Ds_PreVenda.Clear()
            ' Ds_PreVenda is cleared just before the query, so only rows from this search end up
            ' bound to dgv_Pre_Venda.
            Procedures.Set_Data_Pesquisa("SELECT CD_PRE_VENDA, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DS_ENTIDADE, NR_QUANTIDADE, VL_UNITARIO FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_PRE_VENDA WHERE (" & ls_Complemento & ") ORDER BY DT_EMISSAO DESC", Ds_PreVenda, "SEL_PESQUISA_HISTORICO_MATERIAIS_PRE_VENDA", 0)
            Bs_PreVenda.DataSource = Ds_PreVenda
            Bs_PreVenda.DataMember = Ds_PreVenda.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_PRE_VENDA").TableName

            nav_Bar.BindingSource = Bs_PreVenda
            dgv_Pre_Venda.DataSource = Bs_PreVenda

            Procedures.Loading_Fim(False)
            Dim l_Mensagem As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Procedures.Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lists produced-goods entries of production orders. The entity box filters CD_CLIENTE, and
    ''' the date range is tested on DT_ENTRADA. The query has no ORDER BY, so rows appear in
    ''' whatever order the server returns.
    ''' </summary>
    Private Sub Get_Ordem_Producao_Produzido()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção Produtos Produzidos."
            Application.DoEvents()

            Dim ls_Complemento As String = "(CD_ENTRADA > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            If IsNumeric(txt_Produto.Text) Then
                ls_Complemento = ls_Complemento + " AND " & "(CD_MATERIAL = " & txt_Produto.Text & ")"
            End If


            If IsDate(txt_DtFinal.Text) Then
                ' Uses the same inclusive, day-level comparison as the other searches, applied to
                ' the entry date.
                ls_Complemento = ls_Complemento & " AND " & "(CONVERT(VARCHAR, DT_ENTRADA, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            '-------------------------
            'Pesquisa por numero de serie
            '-------------------------
            If Trim(txt_Serie.Text) <> "" Then
                ' A typed serial replaces every condition above, including the base test on
                ' CD_ENTRADA.
                ls_Complemento = Verifica_Numero_Serie()
            End If

            Dim lo_Cmd As New ADODB.RecordsetClass
            Procedures.Loading_Inicia(False)

            Ds_Ordem_Producao_Produzido.Clear()

            Procedures.Set_Data_Pesquisa("SELECT CD_ENTRADA, CD_FILIAL, CD_EMPRESA, DT_ENTRADA, DS_CLIENTE, NR_QUANTIDADE_PRODUZIDA, VL_UNITARIO_CUSTO_CONSUMO FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_OP_PRODUZIDOS WHERE (" & ls_Complemento & ")", Ds_Ordem_Producao_Produzido, "SEL_PESQUISA_HISTORICO_MATERIAIS_OP_PRODUZIDOS", 0)
            Bs_Ordem_Producao_Produzido.DataSource = Ds_Ordem_Producao_Produzido
            Bs_Ordem_Producao_Produzido.DataMember = Ds_Ordem_Producao_Produzido.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_OP_PRODUZIDOS").TableName

            ' The navigator moves to this grid's BindingSource, so it follows the production
            ' results after this search.
            nav_Bar.BindingSource = Bs_Ordem_Producao_Produzido
            dgv_Ordem_Producao_Produzido.DataSource = Bs_Ordem_Producao_Produzido

            Procedures.Loading_Fim(False)
            Dim l_Mensagem As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Procedures.Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region


End Class
