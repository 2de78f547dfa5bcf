' Keeps a per-user list of products in TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO and turns its marked
' rows into promotions. Localizar deletes the user's rows, builds a parameterised WHERE clause
' from the filter boxes (Adicionar_Filtro_Lista adds the ';' code lists), inserts the matching
' rows, and then calls Carrega_Grid to bind the grid. Every row is keyed by CD_USUARIO, so users
' sharing the table never touch each other's lists. A tick in the grid is written straight to its
' table row. Gerar_Produtos_Promocao therefore reads the marks from the table, not from the grid,
' and inserts all promotions inside one transaction.
Imports System.Reflection
Imports System.Text

''' <summary>
''' The search that lists the products of the filters in TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO (one row
''' per product and payment method, with its sale price: the product's own, or the chosen price
''' table's net price), the grid over it, and the generation of one promotion
''' (TBL_MATERIAIS_PROMOCAO, as frm_Materiais_Promocao writes it) for each row marked to generate.
''' </summary>
Partial Public Class frm_Materiais_Promocao_Agrupamento

#Region "Teclas"

    Private Sub frm_Materiais_Promocao_Agrupamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut runs only while Shift is not held. Other keys pass through unhandled.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Localizar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Call Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Promocao_Agrupamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pesquisa"

    ''' <summary>
    ''' Replaces this user's list with the products of the filters, all marked to generate. With
    ''' "Buscar Produtos Tabela de Preços" = Sim and a price table, only the table's products are
    ''' listed, at its net unit price; otherwise the product's sale price. Each payment method of the
    ''' ';' list gives its own row; with none, the rows have no payment method.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' DoEvents lets the status text repaint before the long queries block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."
            Application.DoEvents()
            Loading_Inicia(False)

            ' The list is rebuilt from scratch on every search, and only this user's rows are
            ' removed.
            Executar_Consulta("DELETE FROM DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))

            ' The always-true seed lets every later clause start with " AND". Valores collects the
            ' ? values in exactly the order their placeholders appear in Filtro.
            Dim Filtro As New StringBuilder("(CD_MATERIAL > 0)")
            Dim Valores As New List(Of Object)

            ' The range applies only when both bounds are numeric, so a single bound adds no
            ' filter at all. BETWEEN includes both ends.
            If IsNumeric(txt_CodProduto_Inicial.Text) AndAlso IsNumeric(txt_CodProduto_Final.Text) Then
                Filtro.Append(" AND (CD_MATERIAL BETWEEN ? AND ?)")
                Valores.Add(CLng(txt_CodProduto_Inicial.Text))
                Valores.Add(CLng(txt_CodProduto_Final.Text))
            End If
            Adicionar_Filtro_Lista(Filtro, Valores, "CD_MATERIAL", txt_Produto.Text)
            Adicionar_Filtro_Lista(Filtro, Valores, "CD_GRUPO", txt_Grupo.Text)
            Adicionar_Filtro_Lista(Filtro, Valores, "CD_SUBGRUPO", txt_SubGrupo.Text)
            Adicionar_Filtro_Lista(Filtro, Valores, "CD_MARCA", txt_Marca.Text)
            Adicionar_Filtro_Lista(Filtro, Valores, "CD_CLASSIFICACAO", txt_Classificacao.Text)
            ' The barcode may match anywhere in CD_CODBARRA (%x%), while the identification code
            ' below matches only as a prefix (x%).
            If Trim(txt_CodBarras.Text) <> "" Then
                Filtro.Append(" AND (CD_CODBARRA LIKE ?)")
                Valores.Add("%" & Trim(txt_CodBarras.Text) & "%")
            End If
            If Trim(txt_CodIdentificacao.Text) <> "" Then
                Filtro.Append(" AND (CD_IDENTIFICACAO LIKE ?)")
                Valores.Add(Trim(txt_CodIdentificacao.Text) & "%")
            End If
            If Trim(txt_Nome_Produto.Text) <> "" Then
                Filtro.Append(" AND (DS_MATERIAL LIKE ?)")
                Valores.Add("%" & Trim(txt_Nome_Produto.Text) & "%")
            End If
            ' A campaign lists the products already in that campaign's promotions.
            If IsNumeric(txtCampanhaPromocional.Text) Then
                Filtro.Append(" AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_PROMOCAO WHERE CD_NOME_PROMOCAO = ?))")
                Valores.Add(CLng(txtCampanhaPromocional.Text))
            End If

            ' Column and view names are concatenated into the SQL because identifiers cannot be ?
            ' parameters. With "Sim" but a non-numeric price table, the product's own VL_VENDA
            ' from SEL_MATERIAIS is still used.
            Dim Origem As String = "DBO.SEL_MATERIAIS"
            Dim Preco As String = "VL_VENDA"
            If cmb_Tabela_Preco.SelectedIndex = 1 AndAlso IsNumeric(txt_Tabela_Preco.Text) Then
                Origem = "DBO.SEL_TABELA_PRECOS_ITENS"
                Preco = "VL_UNITARIO_LIQUIDO"
                Filtro.Append(" AND (CD_TABELA_PRECO = ?)")
                Valores.Add(CLng(txt_Tabela_Preco.Text))
            End If
            ' This branch filter is appended after every ? clause and adds nothing to Valores.
            Filtro.Append(Get_Filtro_Material_Filial(Me))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos."
            Application.DoEvents()

            ' With no payment method, one insert writes rows whose CD_FORMA_PAGAMENTO is NULL.
            ' Otherwise each method gets its own insert; for example, methods 1;2 over three
            ' products give up to six rows.
            Dim Formas As List(Of Long) = Codigos_Lista(txt_FrPagto.Text)
            If Formas.Count = 0 Then
                ' The user code fills the first ? in the SELECT list, then Valores fill the WHERE
                ' placeholders in order.
                Dim Parametros As New List(Of Object) From {CLng(Codigo_Usuario)}
                Parametros.AddRange(Valores)
                ' GROUP BY with MAX collapses several source rows of one product into a single
                ' row. For example, two price-table rows of 9.90 and 10.50 give VL_VENDA 10.50, a
                ' NULL price becomes 0, and every row starts with X_GERAR = 1.
                Executar_Consulta("INSERT INTO DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO (CD_USUARIO, CD_MATERIAL, DS_MATERIAL, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, VL_VENDA, X_GERAR) " &
                                  "SELECT ?, CD_MATERIAL, MAX(DS_MATERIAL), NULL, NULL, MAX(ISNULL(" & Preco & ", 0)), 1 FROM " & Origem & " WHERE " & Filtro.ToString() & " GROUP BY CD_MATERIAL",
                                  Parametros.ToArray())
            Else
                For Each Forma As Long In Formas
                    Dim Rst_Forma As ADODB.Recordset = Executar_Consulta("SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", Forma)
                    ' An unknown method code still produces rows, with an empty description.
                    Dim Descricao_Forma As String = If(Rst_Forma.EOF OrElse IsDBNull(Rst_Forma.Fields(0).Value), "", CStr(Rst_Forma.Fields(0).Value))
                    Rst_Forma.Close()
                    ' The order is: user, method and description for the three ? in the SELECT
                    ' list, then the filter values, and last the method again for Filtro_Forma,
                    ' which ends the WHERE clause.
                    Dim Parametros As New List(Of Object) From {CLng(Codigo_Usuario), Forma, Descricao_Forma}
                    Parametros.AddRange(Valores)
                    ' A price table's items of another payment method are left out.
                    Dim Filtro_Forma As String = If(Origem = "DBO.SEL_TABELA_PRECOS_ITENS", " AND (CD_FORMA_PAGAMENTO IS NULL OR CD_FORMA_PAGAMENTO = ?)", "")
                    If Filtro_Forma <> "" Then Parametros.Add(Forma)
                    Executar_Consulta("INSERT INTO DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO (CD_USUARIO, CD_MATERIAL, DS_MATERIAL, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, VL_VENDA, X_GERAR) " &
                                      "SELECT ?, CD_MATERIAL, MAX(DS_MATERIAL), ?, ?, MAX(ISNULL(" & Preco & ", 0)), 1 " &
                                      "FROM " & Origem & " WHERE " & Filtro.ToString() & Filtro_Forma & " GROUP BY CD_MATERIAL",
                                      Parametros.ToArray())
                Next
            End If

            ' Loading_Fim runs on both the success path and the error path, so the loading
            ' indicator is never left on.
            Loading_Fim(False)
            Call Carrega_Grid()
        Catch ex As Exception
            Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Adds "AND (Coluna IN (?, ...))" for the numeric codes of a ';' list; nothing when it has none.</summary>
    Private Shared Sub Adicionar_Filtro_Lista(Filtro As StringBuilder, Valores As List(Of Object), Coluna As String, Texto As String)
        Dim Codigos As List(Of Long) = Codigos_Lista(Texto)
        If Codigos.Count = 0 Then Exit Sub
        ' For the text "3;7" this appends " AND (CD_GRUPO IN (?, ?))" and adds 3 and 7 to Valores,
        ' keeping the placeholders and values aligned.
        Filtro.Append(" AND (" & Coluna & " IN (" & Marcadores(Codigos.Count) & "))")
        Valores.AddRange(Codigos.Cast(Of Object)())
    End Sub

    ''' <summary>Shows this user's list, by product and payment method.</summary>
    Private Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            ' CD_USUARIO goes in as a number through CLng. In SQL Server ascending order, rows
            ' with a NULL payment method come first within each product.
            Dim Sql As String = "SELECT CD_MATERIAL, DS_MATERIAL, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, VL_VENDA, X_GERAR " &
                                "FROM DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO " &
                                "WHERE (CD_USUARIO = " & CLng(Codigo_Usuario) & ") " &
                                "ORDER BY CD_MATERIAL, CD_FORMA_PAGAMENTO"

            ' The dataset is cleared first so rows from an earlier search do not stay in the grid.
            Ds_Pesquisa.Clear()
            Set_Data_Pesquisa(Sql, Ds_Pesquisa, "TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO", 0)

            ' The grid binds through Bs_Pesquisa to the named table of Ds_Pesquisa.
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            With dgv_Pesquisa
                ' N2 shows VL_VENDA with two decimals, and prices are right-aligned.
                .AutoGenerateColumns = False
                .Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_VENDA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_VENDA").DefaultCellStyle.Format = "N2"
                .Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Ticking or clearing "Gerar" on a row stores it on the row of the list.</summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Try
            ' Header clicks (RowIndex -1) and clicks on any other column are ignored.
            If e.RowIndex < 0 OrElse dgv_Pesquisa.Columns(e.ColumnIndex).Name <> "X_GERAR" Then Exit Sub
            ' A checkbox click reaches CellContentClick before its new value is committed.
            ' Committing first makes the cell read below hold the ticked state.
            dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Dim Linha_Grade As DataGridViewRow = dgv_Pesquisa.Rows(e.RowIndex)
            ' A DBNull cell counts as not ticked. The result becomes 1 or 0 to match the X_GERAR
            ' column.
            Dim Gerar As Long = If(CBool(If(IsDBNull(Linha_Grade.Cells("X_GERAR").Value), False, Linha_Grade.Cells("X_GERAR").Value)), 1, 0)
            Dim Forma As Object = Linha_Grade.Cells("CD_FORMA_PAGAMENTO").Value
            ' A NULL payment method needs IS NULL, because "= ?" with a null matches no row in
            ' SQL.
            If IsNumeric(Forma) Then
                Executar_Consulta("UPDATE DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO SET X_GERAR = ? WHERE CD_USUARIO = ? AND CD_MATERIAL = ? AND CD_FORMA_PAGAMENTO = ?",
                                  Gerar, CLng(Codigo_Usuario), CLng(Linha_Grade.Cells("CD_MATERIAL").Value), CLng(Forma))
            Else
                Executar_Consulta("UPDATE DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO SET X_GERAR = ? WHERE CD_USUARIO = ? AND CD_MATERIAL = ? AND CD_FORMA_PAGAMENTO IS NULL",
                                  Gerar, CLng(Codigo_Usuario), CLng(Linha_Grade.Cells("CD_MATERIAL").Value))
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Geração"

    ''' <summary>
    ''' Keeps the promotion values numeric and shows them with two decimals (as frm_Materiais_Promocao
    ''' does on the same fields).
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            For Each Campo As TextBox In {txt_VlPromocao, txt_VlPromocao_Gerar, txt_PrDesconto, txt_PrMaximoDesconto_Produto_Promocao}
                ' Blank or non-numeric text becomes "0". The "Standard" format then gives two
                ' decimals, so "12,5" shows as 12,50 under a comma-decimal culture.
                If Not IsNumeric(Campo.Text) Then Campo.Text = "0"
                Campo.Text = Format(CDbl(Campo.Text), "Standard")
            Next
            If Not IsNumeric(Pr_Desconto) Then Pr_Desconto = "0"
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one promotion per row marked to generate, for its product and payment method, over the
    ''' period and with the promotion name, discount and maximum discount of the form. The promotional
    ''' price is the "Valor Promocional" when above zero; otherwise the row's sale price less the
    ''' "Percentual para Promoção"; otherwise zero (a discount-only promotion). All rows or none.
    ''' </summary>
    Private Sub Gerar_Produtos_Promocao()
        ' The flag makes the Catch roll back only when BeginTrans has run and CommitTrans has not.
        Dim Transacao_Aberta As Boolean = False
        Try
            ' Formatting first guarantees that the CDbl calls below receive numeric text.
            Formata_Campos()
            ' Stale error marks are cleared first, so only this run's problems count. All checks
            ' run before one combined verdict.
            For Each Campo As TextBox In {txt_DtInicio, txt_DtFim, txt_VlPromocao, txt_VlPromocao_Gerar, txt_PrDesconto}
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            Next

            If Not IsDate(txt_DtInicio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data Inicial é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFim.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "Data Final é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            ElseIf IsDate(txt_DtInicio.Text) AndAlso CDate(txt_DtFim.Text) < CDate(txt_DtInicio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "Data Final não pode ser Menor que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            ' At least one of the three values must be above zero.
            If CDbl(txt_VlPromocao.Text) <= 0 AndAlso CDbl(txt_VlPromocao_Gerar.Text) <= 0 AndAlso CDbl(txt_PrDesconto.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlPromocao_Gerar, "Informe o Valor Promocional, o Percentual para Promoção ou o Percentual de Desconto.", ErrorIconAlignment.MiddleLeft)
            End If
            ' txt_VlPromocao holds the percentage off the sale price. At 100 or more the computed
            ' price would be zero or negative.
            If CDbl(txt_VlPromocao.Text) >= 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlPromocao, "O Percentual para Promoção deve ser Menor que 100%.", ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_PrDesconto.Text) > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
            End If
            ' No row is read or written while any field still carries an error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT CD_MATERIAL, CD_FORMA_PAGAMENTO, VL_VENDA FROM DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO WHERE CD_USUARIO = ? AND X_GERAR = 1",
                                                           CLng(Codigo_Usuario))
            ' Each tuple holds the material, the payment method (Nothing when NULL) and the sale
            ' price (0 when NULL).
            Dim Itens As New List(Of Tuple(Of Long, Object, Double))
            Do While Not Rst.EOF
                Itens.Add(Tuple.Create(CLng(Rst.Fields("CD_MATERIAL").Value),
                                       If(IsDBNull(Rst.Fields("CD_FORMA_PAGAMENTO").Value), Nothing, CObj(CLng(Rst.Fields("CD_FORMA_PAGAMENTO").Value))),
                                       If(IsDBNull(Rst.Fields("VL_VENDA").Value), 0.0, CDbl(Rst.Fields("VL_VENDA").Value))))
                Rst.MoveNext()
            Loop
            Rst.Close()

            If Itens.Count = 0 Then
                MsgBox("Nenhum Produto Marcado para Gerar a Promoção.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If
            ' DefaultButton2 makes "No" the default answer, so pressing Enter cancels the
            ' generation.
            If MsgBox("Confirma a Geração da Promoção para " & Itens.Count & " Registro(s)?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Promoções."
            Application.DoEvents()
            Loading_Inicia(False)

            ' The fixed value comes from txt_VlPromocao_Gerar and the percentage from
            ' txt_VlPromocao, in that order of preference.
            Dim Valor_Fixo As Double = CDbl(txt_VlPromocao_Gerar.Text)
            Dim Percentual As Double = CDbl(txt_VlPromocao.Text)
            ' Without a numeric promotion code, the literal NULL replaces the placeholder, and no
            ' value is added for it below.
            Dim Nome_Promocao As String = If(IsNumeric(txt_Promocao.Text), "?", "NULL")
            ' A single timestamp is taken before the loop, so every inserted row shares the same
            ' DT_ATUALIZACAO.
            Dim Data_Atualizacao As Date = Busca_DataHora_Servidor(4)

            ConexaoBd.CnBanco.BeginTrans()
            Transacao_Aberta = True
            For Each Item In Itens
                Dim Valor_Promocional As Double = 0
                If Valor_Fixo > 0 Then
                    Valor_Promocional = Valor_Fixo
                ElseIf Percentual > 0 Then
                    ' For example, a price of 19.99 at 15% gives 16.9915, which rounds to 16.99. A
                    ' percentage of 0 with no fixed value leaves 0.
                    Valor_Promocional = Math.Round(Item.Item3 * (1 - Percentual / 100), 2, MidpointRounding.AwayFromZero)
                End If

                Dim Parametros As New List(Of Object) From {Item.Item1}
                ' The method is added only when present, because a missing method is written as
                ' the literal NULL instead of a placeholder.
                If Item.Item2 IsNot Nothing Then Parametros.Add(Item.Item2)
                Parametros.AddRange({CObj(Valor_Promocional), CDbl(txt_PrMaximoDesconto_Produto_Promocao.Text), CDbl(txt_PrDesconto.Text),
                                     CDate(txt_DtInicio.Text), CDate(txt_DtFim.Text)})
                If IsNumeric(txt_Promocao.Text) Then Parametros.Add(CLng(txt_Promocao.Text))
                ' The user code fills both CD_USUARIO and CD_USUARIOAT.
                ' X_APLICA_DESCONTO_QUANTIDADE and X_INTEGRACAO_PEDIDO_WEB are always written as
                ' 0.
                Parametros.AddRange({CObj(CLng(Codigo_Usuario)), CLng(Codigo_Usuario), Data_Atualizacao})

                Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_PROMOCAO (CD_MATERIAL, CD_FORMA_PAGAMENTO, VL_PROMOCIONAL, PR_MAXIMO_DESCONTO, PR_DESCONTO, DT_INICIO, DT_FIM, " &
                                  "CD_NOME_PROMOCAO, CD_USUARIO, CD_USUARIOAT, DT_ATUALIZACAO, X_APLICA_DESCONTO_QUANTIDADE, X_INTEGRACAO_PEDIDO_WEB) " &
                                  "VALUES (?, " & If(Item.Item2 IsNot Nothing, "?", "NULL") & ", ?, ?, ?, ?, ?, " & Nome_Promocao & ", ?, ?, ?, 0, 0)",
                                  Parametros.ToArray())
            Next
            ConexaoBd.CnBanco.CommitTrans()
            ' Clearing the flag right after the commit stops a later error, such as in the message
            ' box, from calling RollbackTrans on a finished transaction.
            Transacao_Aberta = False

            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("Promoções Geradas com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            ' Any failed insert undoes all the rows written before it.
            If Transacao_Aberta Then ConexaoBd.CnBanco.RollbackTrans()
            Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
