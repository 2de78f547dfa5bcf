' Screen logic for a production-order consumption form: it normalises and formats the quantity and
' cost text boxes, loads two grids from database views, renumbers consumption rows and reads a
' company setting. The text in ed_Entrada and ed_Item_Producao keys every query.
' Carrega_Grid_Itens_Produzido can fill ed_Item_Producao from the produced-items grid, and
' Carrega_Grid_Itens and Atualiza_Item then filter and renumber by that value, so the produced
' grid supplies the key when none is set yet. Each method reports any exception through
' Trata_Erros with its own name instead of rethrowing.
Imports ADODB
Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns every cost and quantity box into formatted numeric text, and when X_Calcula_Total is
    ''' True it also recomputes txt_VlCusto_Apontado from the other boxes.
    ''' </summary>
    Private Sub Formata_Campos(ByVal X_Calcula_Total As Boolean)
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            ' Non-numeric or empty text becomes 0 here, so each CDbl call below works on a number
            ' and cannot fail on these boxes.
            If Not IsNumeric(txt_NrQuantidade_Apontada.Text) Then txt_NrQuantidade_Apontada.Text = 0
            If Not IsNumeric(txt_VlCusto_Apontado.Text) Then txt_VlCusto_Apontado.Text = 0
            If Not IsNumeric(ed_NrQuantidade_FT.Text) Then ed_NrQuantidade_FT.Text = 0
            If Not IsNumeric(ed_VlCusto_Medio.Text) Then ed_VlCusto_Medio.Text = 0
            If Not IsNumeric(ed_VlCustoFT.Text) Then ed_VlCustoFT.Text = 0
            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0

            If Not IsNumeric(txtQuantidadeConsumo.Text) Then txtQuantidadeConsumo.Text = 0

            ' The number of decimals comes from Numero_Casas_Decimais_Quantidade. Only 0 to 7 are
            ' handled, and any other value leaves the text as typed. With 2, "1234.5" becomes
            ' "1,234.50"; separators follow the current culture.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#0")
                Case 1
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#######0.0000000")
            End Select

            ' The FT quantity uses the same decimal setting as the pointed quantity, so the two
            ' boxes always show the same precision.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    ed_NrQuantidade_FT.Text = Format(CDbl(ed_NrQuantidade_FT.Text), "#0")
                Case 1
                    ed_NrQuantidade_FT.Text = Format(CDbl(ed_NrQuantidade_FT.Text), "#,#0.0")
                Case 2
                    ed_NrQuantidade_FT.Text = Format(CDbl(ed_NrQuantidade_FT.Text), "#,##0.00")
                Case 3
                    ed_NrQuantidade_FT.Text = Format(CDbl(ed_NrQuantidade_FT.Text), "#,###0.000")
                Case 4
                    ed_NrQuantidade_FT.Text = Format(CDbl(ed_NrQuantidade_FT.Text), "#,####0.0000")
                Case 5
                    ed_NrQuantidade_FT.Text = Format(CDbl(ed_NrQuantidade_FT.Text), "#,#####0.00000")
                Case 6
                    ed_NrQuantidade_FT.Text = Format(CDbl(ed_NrQuantidade_FT.Text), "#,######0.000000")
                Case 7
                    ed_NrQuantidade_FT.Text = Format(CDbl(ed_NrQuantidade_FT.Text), "#,#######0.0000000")
            End Select

            ' The three cost boxes use Numero_Casas_Decimais_Vl_Unitario instead of the quantity
            ' setting.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#0")
                Case 1
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,#0.0")
                Case 2
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,##0.00")
                Case 3
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,###0.000")
                Case 4
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,####0.0000")
                Case 5
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,#####0.00000")
                Case 6
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,######0.000000")
                Case 7
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,#######0.0000000")
            End Select

            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    ed_VlCustoFT.Text = Format(CDbl(ed_VlCustoFT.Text), "#0")
                Case 1
                    ed_VlCustoFT.Text = Format(CDbl(ed_VlCustoFT.Text), "#,#0.0")
                Case 2
                    ed_VlCustoFT.Text = Format(CDbl(ed_VlCustoFT.Text), "#,##0.00")
                Case 3
                    ed_VlCustoFT.Text = Format(CDbl(ed_VlCustoFT.Text), "#,###0.000")
                Case 4
                    ed_VlCustoFT.Text = Format(CDbl(ed_VlCustoFT.Text), "#,####0.0000")
                Case 5
                    ed_VlCustoFT.Text = Format(CDbl(ed_VlCustoFT.Text), "#,#####0.00000")
                Case 6
                    ed_VlCustoFT.Text = Format(CDbl(ed_VlCustoFT.Text), "#,######0.000000")
                Case 7
                    ed_VlCustoFT.Text = Format(CDbl(ed_VlCustoFT.Text), "#,#######0.0000000")
            End Select

            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#0")
                Case 1
                    txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#,#0.0")
                Case 2
                    txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#,##0.00")
                Case 3
                    txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#,###0.000")
                Case 4
                    txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#,####0.0000")
                Case 5
                    txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#,#####0.00000")
                Case 6
                    txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#,######0.000000")
                Case 7
                    txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#,#######0.0000000")
            End Select

            ' Runs after the formatting above, so CDbl reads the rounded display values. A
            ' quantity already rounded to 0 decimals feeds its rounded value into the product.
            If X_Calcula_Total Then
                ' If either the FT cost or the FT quantity is zero or negative, the average cost
                ' is used. For example, average 2.5 and quantity 4 give 10. This branch also
                ' avoids dividing by a zero FT quantity.
                If CDbl(ed_VlCustoFT.Text) <= 0 Or CDbl(ed_NrQuantidade_FT.Text) <= 0 Then
                    txt_VlCusto_Apontado.Text = CDbl(ed_VlCusto_Medio.Text) * CDbl(txt_NrQuantidade_Apontada.Text)
                Else
                    ' With method 0 the FT cost is spread over the FT quantity to get a unit cost.
                    ' For example, FT cost 50, FT quantity 10 and quantity 4 give 50 / 10 * 4 =
                    ' 20. With any other method the FT cost counts as a unit cost, so the same
                    ' figures give 50 * 4 = 200.
                    If Nr_Metodo_Calculo_Custo = 0 Then
                        txt_VlCusto_Apontado.Text = (CDbl(ed_VlCustoFT.Text) / CDbl(ed_NrQuantidade_FT.Text)) * CDbl(txt_NrQuantidade_Apontada.Text)
                    Else
                        txt_VlCusto_Apontado.Text = CDbl(ed_VlCustoFT.Text) * CDbl(txt_NrQuantidade_Apontada.Text)
                    End If
                End If
            End If

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ' The computed cost is always shown with seven decimals, whatever
            ' Numero_Casas_Decimais_Vl_Unitario says. This overrides the formatting applied to
            ' this box above.
            txt_VlCusto_Apontado.Text = Format(CDbl(txt_VlCusto_Apontado.Text), "#,#######0.0000000")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            txtQuantidadeConsumo.Text = Format(txtQuantidadeConsumo.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors are shown through Trata_Erros with the method name added, and the status text
            ' stays at "Aguarde..." because "Pronto." is never reached.
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the consumption rows of the current entry and produced item into dgv_Detalhamento,
    ''' then selects the row whose position matches ed_Item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Dim MyDsTabela As DataSet
        Dim MyBsTabela As BindingSource
        Dim Str_Pesquisa, FatorString As String

        Try
            MyDsTabela = New DataSet
            MyBsTabela = New BindingSource

            ' Val keeps only the leading numeric part of each text, so an empty box gives 0 and
            ' the query finds no rows.
            Str_Pesquisa = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM_PRODUZIDO = " & Val(ed_Item_Producao.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            ' Loading_Inicia and Loading_Fim surround the query and binding. Loading_Fim is
            ' skipped when an exception jumps to the Catch block.
            Loading_Inicia(False)

            Set_Data_Pesquisa(Str_Pesquisa, MyDsTabela, "SEL_ORDEM_PRODUCAO_CONSUMO", 0)

            MyBsTabela.DataSource = MyDsTabela
            ' The table name given to Set_Data_Pesquisa must match this lookup, or Tables returns
            ' Nothing and the binding fails.
            MyBsTabela.DataMember = MyDsTabela.Tables("SEL_ORDEM_PRODUCAO_CONSUMO").TableName
            dgv_Detalhamento.DataSource = MyBsTabela
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' ed_Item is treated as a 1-based row position. With 5 rows, 7 selects the last
                ' row (index 4) and 3 selects index 2. A value of 0 or below selects nothing,
                ' because ClearSelection already ran.
                If IsNumeric(ed_Item.Text) Then
                    If CDbl(ed_Item.Text) > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    ElseIf CInt(CDbl(ed_Item.Text) - 1) >= 0 Then
                        dgv_Detalhamento.Rows(CDbl(ed_Item.Text) - 1).Selected = True
                    End If
                End If
            End If
            Loading_Fim(False)
            FatorString = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites CD_ITEM as 1, 2, 3 … in the current ascending order for the current entry and
    ''' produced item, so gaps such as 1, 3, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim MyRecordSet As Recordset
        Dim CmdSQL As String

        Try
            MyRecordSet = New Recordset
            With MyRecordSet
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a usable RecordCount and keeps the fetched rows fixed
                ' while the UPDATE statements below change the table.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            CmdSQL = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM_PRODUZIDO = " & Val(ed_Item_Producao.Text) & ") ORDER BY CD_ITEM"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRecordSet, CmdSQL)

            CmdSQL = String.Empty

            If MyRecordSet.RecordCount > 0 Then
                Dim X_Cont_Itens As Integer = 1
                MyRecordSet.MoveFirst()
                ' Rows are visited in ascending CD_ITEM order. When the numbers are distinct and
                ' positive, each new number is no larger than the old one, so an update never
                ' takes the number of a row that is still to be visited.
                Do While Not MyRecordSet.EOF
                    ' The row is found by its old CD_ITEM, read from the fetched recordset, and by
                    ' the same entry and produced-item keys used in the SELECT.
                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_CONSUMO SET CD_ITEM = " & X_Cont_Itens & " WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & MyRecordSet.Fields("CD_ITEM").Value & ") AND (CD_ITEM_PRODUZIDO = " & Val(Me.ed_Item_Producao.Text) & ")")
                    X_Cont_Itens = X_Cont_Itens + 1
                    MyRecordSet.MoveNext()
                Loop
            End If

            MyRecordSet.Close()
            MyRecordSet = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the produced items of the current entry into dgv_Produtos_Produzido. It restores the
    ''' remembered row and, when no produced item is chosen yet, fills the produced-item fields from
    ''' the current row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Produzido()
        Dim MyDsTabela As DataSet
        Dim MyBsTabela As BindingSource
        Dim Str_Pesquisa, FatorString As String

        Try
            MyDsTabela = New DataSet
            MyBsTabela = New BindingSource

            Str_Pesquisa = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(Str_Pesquisa, MyDsTabela, "SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", 0)

            MyBsTabela.DataSource = MyDsTabela
            MyBsTabela.DataMember = MyDsTabela.Tables("SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO").TableName
            dgv_Produtos_Produzido.DataSource = MyBsTabela
            If dgv_Produtos_Produzido.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual_Produzido > 0 Then
                dgv_Produtos_Produzido.Rows(0).Selected = False
                dgv_Produtos_Produzido.Rows(Linha_Atual_Produzido).Selected = True
            End If
            Loading_Fim(False)
            FatorString = String.Empty
            ' Only when lbl_Item_Producao is blank are column 0 copied into ed_Item_Producao,
            ' column 1 copied into lbl_Cod_Produto_Producao, and columns 1 and 2 joined with " - "
            ' into lbl_Item_Producao. An item already chosen is therefore kept when the grid
            ' reloads.
            If Trim(lbl_Item_Producao.Text) = "" Then
                If dgv_Produtos_Produzido.RowCount > 0 Then
                    ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(0).Value
                    lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value
                    lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value & " - " & dgv_Produtos_Produzido.CurrentRow.Cells(2).Value
                End If
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets header alignment for the first five columns of both grids and turns off column
    ''' auto-generation. Each grid must already have at least five columns, or the indexer raises an
    ''' exception that goes to Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With AutoGenerateColumns off, later DataSource assignments fill only the grid's
            ' existing columns instead of adding one per query field.
            dgv_Detalhamento.AutoGenerateColumns = False

            dgv_Produtos_Produzido.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Produzido.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Produzido.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Produtos_Produzido.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos_Produzido.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos_Produzido.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the current company's settings and sets Usa_Controle_por_Almoxarifado to 1 or 0.
    ''' X_USA_CONTROLE_LOTES is selected but not read here.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Dim MyRecordSet As Recordset
        Dim CmdSQL As String

        Try
            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            System.Windows.Forms.Application.DoEvents()

            MyRecordSet = New Recordset
            CmdSQL = ""
            With MyRecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            CmdSQL = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRecordSet, CmdSQL)
            CmdSQL = String.Empty

            ' Reads the first row without checking for EOF, so a missing company row makes the
            ' field access raise an exception. That exception goes to Trata_Erros and leaves
            ' Usa_Controle_por_Almoxarifado unchanged.
            If MyRecordSet.Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                Usa_Controle_por_Almoxarifado = 1
            Else
                Usa_Controle_por_Almoxarifado = 0
            End If

            MyRecordSet.Close()
            MyRecordSet = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
