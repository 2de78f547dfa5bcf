' Loads and maintains the item list of one order on this form. Carrega_Grid_Itens runs the SELECT
' built by GerarSqlPesquisaItens for the order number in ed_Pedido, binds the result to
' dgv_Detalhamento and restores the saved selection and scroll position. Atualiza_Item rewrites
' the stored item numbers of that order into an unbroken sequence starting at 1. The three
' Carrega_Configuracoes_* methods read user, empresa and filial settings into form-level fields.
' The filial method also sets number formats on two dgv_Detalhamento columns, so those columns
' must already exist. Each method except GerarSqlPesquisaItens reports exceptions through
' Trata_Erros with its own name and does not rethrow.
Imports System.Text

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    Public Sub Carrega_Grid_Itens()
        Try
            Dim ds_Consulta As New DataSet
            Dim bs_Consulta As New BindingSource
            Dim ws_Sql_Pesquisa As String
            ' The SQL is built before any UI work. The order number passes through Val, so text
            ' that does not start with a digit filters on CD_PEDIDO = 0 and normally yields an
            ' empty grid.
            ws_Sql_Pesquisa = GerarSqlPesquisaItens()
            st_Status.Text = "Aguarde... Pesquisando Itens."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()
            Call Loading_Inicia(False)
            ' Set_Data_Pesquisa must leave a table named SEL_PEDIDOS_ITENS in ds_Consulta, because
            ' the next lines look it up by that name. Any other name makes Tables(...) return
            ' Nothing, and the binding fails into the Catch.
            Call Set_Data_Pesquisa(ws_Sql_Pesquisa, ds_Consulta, "SEL_PEDIDOS_ITENS", 0)
            bs_Consulta.DataSource = ds_Consulta
            bs_Consulta.DataMember = ds_Consulta.Tables("SEL_PEDIDOS_ITENS").TableName
            ' Binding goes through a BindingSource whose DataMember is the table name. When
            ' Alinha_Header has turned AutoGenerateColumns off, only the grid's predefined columns
            ' show the data.
            dgv_Detalhamento.DataSource = bs_Consulta
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
                ' Resetting to 0 makes the next load that has rows start on the first row.
                Linha_Atual = 0
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Linha_Atual and iTopRow restore the selected row and scroll position. A saved row
                ' past the end selects the last row, and an iTopRow past the end is not applied.
                If Linha_Atual >= dgv_Detalhamento.RowCount Then Linha_Atual = dgv_Detalhamento.RowCount - 1
                If Linha_Atual >= 0 Then
                    ' Example: with RowCount 3 and Linha_Atual 5, the clamp above gives 2, so the
                    ' third row and its first cell become the selection.
                    dgv_Detalhamento.Rows.Item(0).Selected = False
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Cells(0).Selected = True
                    If iTopRow < dgv_Detalhamento.RowCount Then dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If
            Call Loading_Fim(False)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Failures are only reported, with the method name appended, so the caller is not told
            ' that the grid may be stale or only partly bound.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one SELECT over the view SEL_PEDIDOS_ITENS for the order in ed_Pedido, sorted by
    ''' CD_ITEM so grid rows follow item order.
    ''' </summary>
    Private Function GerarSqlPesquisaItens() As String
        Dim sql As StringBuilder = New StringBuilder
        sql.AppendLine("SELECT CD_ID,")
        sql.AppendLine("       CD_PEDIDO,")
        sql.AppendLine("       CD_ITEM,")
        sql.AppendLine("       CD_MATERIAL,")
        sql.AppendLine("       CD_USUARIO,")
        sql.AppendLine("       CD_USUARIOAT,")
        sql.AppendLine("       DT_CADASTRO,")
        sql.AppendLine("       DT_ATUALIZACAO,")
        sql.AppendLine("       DS_MATERIAL,")
        sql.AppendLine("       DS_TIPO,")
        sql.AppendLine("       DS_UNIDADE,")
        sql.AppendLine("       NR_ALTURA_ITEM,")
        sql.AppendLine("       NR_LARGURA_ITEM,")
        sql.AppendLine("       DS_MODELO,")
        sql.AppendLine("       NR_QUANTIDADE,")
        sql.AppendLine("       VL_UNITARIO,")
        ' The view's VL_TOTAL is exposed as VL_PRODUTO. The result column named VL_TOTAL adds ICMS
        ' ST, FCP ST and IPI: with 100, 18, 2 and 10, the grid's VL_TOTAL shows 130 and VL_PRODUTO
        ' shows 100.
        sql.AppendLine("       VL_TOTAL AS VL_PRODUTO,")
        sql.AppendLine("       VL_TOTAL + VL_ICMS_SUBST + VL_FCP_ST + Vl_IPI AS VL_TOTAL,")
        sql.AppendLine("       NR_PESO,")
        sql.AppendLine("       CD_ID,")
        sql.AppendLine("       DS_LOGIN,")
        sql.AppendLine("       DS_LOGINAT,")
        sql.AppendLine("       DS_MOTIVO_VL_UNITARIO,")
        sql.AppendLine("       CD_LOTE,")
        sql.AppendLine("       DS_LOTE,")
        sql.AppendLine("       CD_ALMOXARIFADO,")
        sql.AppendLine("       PR_COMISSAO,")
        sql.AppendLine("       PR_DESCONTO,")
        sql.AppendLine("       VL_DESCONTO,")
        sql.AppendLine("       CD_VENDEDOR,")
        sql.AppendLine("       DS_VENDEDOR,")
        sql.AppendLine("       DT_ENTREGA,")
        sql.AppendLine("       CD_TIPO_EMBALAGEM,")
        sql.AppendLine("       DS_TIPO_EMBALAGEM,")
        sql.AppendLine("       AL_ICMS,")
        sql.AppendLine("       PR_REDUCAO,")
        sql.AppendLine("       AL_IPI,")
        sql.AppendLine("       CD_CME,")
        sql.AppendLine("       CD_IDENTIFICACAO,")
        sql.AppendLine("       DS_OBS,")
        sql.AppendLine("       DS_CME,")
        sql.AppendLine("       CD_TIPO_DOCUMENTO,")
        sql.AppendLine("       NR_PESO_BRUTO_MATERIAL,")
        sql.AppendLine("       NR_PESO_LIQUIDO_MATERIAL,")
        sql.AppendLine("       NR_INDICE_CAD_PRODUTO,")
        sql.AppendLine("       VL_UNITARIO_MOEDA,")
        sql.AppendLine("       VL_TOTAL_MOEDA,")
        sql.AppendLine("       NR_ALTURA,")
        sql.AppendLine("       NR_LARGURA,")
        sql.AppendLine("       NR_COMPRIMENTO,")
        sql.AppendLine("       NR_ESPESSURA,")
        sql.AppendLine("       CD_INTELIGENTE,")
        sql.AppendLine("       Vl_IPI,")
        sql.AppendLine("       VL_BASE_ICMS,")
        sql.AppendLine("       VL_BASE_ICMS_SUBST,")
        sql.AppendLine("       VL_ICMS,")
        sql.AppendLine("       VL_ICMS_SUBST,")
        sql.AppendLine("       VL_BASE_IPI,")
        sql.AppendLine("       Al_ICMS_SUBST,")
        sql.AppendLine("       AL_MARGEM_SUBST,")
        sql.AppendLine("       CD_NCM,")
        sql.AppendLine("       VL_COTACAO,")
        sql.AppendLine("       CD_FINAME,")
        sql.AppendLine("       NR_PESO_LIQUIDO,")
        sql.AppendLine("       CD_ENTIDADE_VENDA_ORDEM,")
        sql.AppendLine("       DS_ENTIDADE_VENDA_ORDEM,")
        sql.AppendLine("       VL_VENDA_DOIS,")
        sql.AppendLine("       VL_CUSTO_GERENCIAL,")
        sql.AppendLine("       VL_CUSTO_REPOSICAO,")
        sql.AppendLine("       DS_MATERIAL_NF,")
        sql.AppendLine("       VL_VENDA,")
        sql.AppendLine("       DS_OBSNF,")
        sql.AppendLine("       X_PROMOCAO,")
        sql.AppendLine("       CD_VENDEDOR_CABECALHO,")
        sql.AppendLine("       CD_USUARIO_AUTORIZOU_RESTRICAO,")
        sql.AppendLine("       CD_FORMA_PAGAMENTO,")
        sql.AppendLine("       PR_MAXIMO_DESCONTO,")
        sql.AppendLine("       CD_TABELA_PRECO,")
        sql.AppendLine("       DS_TABELA_PRECO,")
        ' In SQL Server a select-list alias is not visible inside the same select list. VL_TOTAL
        ' here is therefore the view's column, not the 130 computed above, so 100 minus a discount
        ' of 5 gives VL_LIQUIDO 95.
        sql.AppendLine("       (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO,")
        sql.AppendLine("       DT_ENTREGA,")
        sql.AppendLine("       DS_LOGIN_AUTORIZOU_DESCONTO,")
        sql.AppendLine("       VL_BASE_IMPOSTO_SELETIVO,")
        sql.AppendLine("       VL_IMPOSTO_SELETIVO,")
        sql.AppendLine("       VL_BASE_CBS,")
        sql.AppendLine("       VL_CBS,")
        sql.AppendLine("       VL_IBS_ESTADUAL,")
        sql.AppendLine("       VL_IBS_MUNICIPAL,")
        sql.AppendLine("       AL_CBS,")
        sql.AppendLine("       AL_IBS_ESTADUAL,")
        sql.AppendLine("       AL_IBS_MUNICIPAL,")
        sql.AppendLine("       AL_IMPOSTO_SELETIVO,")
        sql.AppendLine("       AL_REDUCAO_IBS_ESTADUAL,")
        sql.AppendLine("       AL_REDUCAO_IBS_MUNICIPAL,")
        sql.AppendLine("       AL_REDUCAO_CBS,")
        sql.AppendLine("       VL_BASE_IBS_ESTADUAL,")
        sql.AppendLine("       VL_BASE_IBS_MUNICIPAL,")
        sql.AppendLine("       CD_CST_IBS_CBS,")
        sql.AppendLine("       CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,")
        sql.AppendLine("       AL_EFETIVA_CBS,")
        sql.AppendLine("       AL_EFETIVA_IBS_ESTADUAL,")
        sql.AppendLine("       AL_EFETIVA_IBS_MUNICIPAL")
        sql.AppendLine("FROM DBO.SEL_PEDIDOS_ITENS")
        ' Val turns the text into a number, so only a numeric literal is placed in the WHERE:
        ' '12abc' becomes 12 and empty text becomes 0.
        sql.AppendLine(String.Format("WHERE (CD_PEDIDO = {0})", Val(ed_Pedido.Text)))
        sql.AppendLine("ORDER BY CD_ITEM")
        Return sql.ToString
    End Function

    ''' <summary>
    ''' Renumbers the order's rows in TBL_PEDIDOS_ITENS to 1, 2, 3 and so on, keeping their current
    ''' CD_ITEM order. For example, items 2, 5 and 9 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim rc_Pesquisa As New ADODB.Recordset
            Dim ws_Sql_Pesquisa As String
            With rc_Pesquisa
                .ActiveConnection = CnBanco
                ' CursorLocation 3 is adUseClient, which makes the recordset a client-side copy.
                ' RecordCount is therefore available, and the CD_ITEM values read in the loop stay
                ' the original ones while the UPDATEs change the table.
                .CursorLocation = 3
                ' The ascending ORDER BY keeps the renumbering from colliding. With distinct
                ' positive item numbers, the k-th item's number is at least k. Its new number k
                ' therefore equals no later item's number, since those are larger, and no earlier
                ' item's, since those are already 1 to k-1.
                ws_Sql_Pesquisa = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Val(ed_Pedido.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc_Pesquisa, ws_Sql_Pesquisa)
                ws_Sql_Pesquisa = String.Empty
                ' With no items nothing is executed, and the recordset is just closed.
                If .RecordCount > 0 Then
                    Dim rc_Item As Integer = 1
                    .MoveFirst()
                    Do Until .EOF = True
                        ' Each UPDATE finds its row by order number and original CD_ITEM. rc_Item
                        ' advances by one for every row visited.
                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_ITEM = " & rc_Item & " WHERE (CD_PEDIDO = " & Val(ed_Pedido.Text) & ") AND (CD_ITEM = " & .Fields.Item("CD_ITEM").Value & ")")
                        rc_Item += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            rc_Pesquisa = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns the headers of chosen dgv_Detalhamento columns by name and of the first four
    ''' dgv_UltimaVenda columns by position. It then turns off AutoGenerateColumns on six grids, so
    ''' binding a data source adds no columns beyond those already defined.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            ' Columns(name) returns Nothing for a name the grid lacks, and the resulting exception
            ' jumps to the Catch. Every later line, including the AutoGenerateColumns settings, is
            ' then skipped.
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_ALTURA_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_LARGURA_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_UltimaVenda.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_UltimaVenda.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_UltimaVenda.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaVenda.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Contas_AReceber.AutoGenerateColumns = False
            dgv_Detalhamento.AutoGenerateColumns = False
            dgv_UltimaVenda.AutoGenerateColumns = False
            dgv_Historico_Alteracoes.AutoGenerateColumns = False
            dgv_Pedidos.AutoGenerateColumns = False
            dgv_Pedidos_Itens.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the user's permission flags and maximum discount from TBL_USUARIOS for Codigo_Usuario
    ''' into form-level fields.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            st_Status.Text = String.Concat("Aguarde... Carregando Configurações do Usuário.")
            Application.DoEvents()
            Dim rc_Pesquisa As New ADODB.Recordset
            Dim ws_Sql_Pesquisa As String = ""
            With rc_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                ws_Sql_Pesquisa = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_COMISSAO_NF, X_ALTERAR_ICMS, X_ALTERAR_CME, PR_MAXIMO_DESCONTO_SAIDAS, X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA,X_PERMITIR_DESCONTO_ITEM FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc_Pesquisa, ws_Sql_Pesquisa)
                ws_Sql_Pesquisa = String.Empty
                ' Fields are read without a RecordCount check. A missing user row therefore raises
                ' an ADO error that lands in the Catch, and every flag keeps its previous value.
                X_Comissao_NF = .Fields.Item("X_COMISSAO_NF").Value
                X_Altera_ICMS = .Fields.Item("X_ALTERAR_ICMS").Value
                X_Altera_CME = .Fields.Item("X_ALTERAR_CME").Value
                Pr_Maximo_Desconto_Usuario = .Fields.Item("PR_MAXIMO_DESCONTO_SAIDAS").Value
                X_Permitir_Usuario_Almoxarifado = .Fields.Item("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
                ' CBool throws on a null value, which also skips the discount flag and the Close
                ' below.
                autorizaValorInferiorMinimoCarteira = CBool(.Fields.Item("X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA").Value)
                ' This method only sets X_Permite_Desconto to True. When the column is False, the
                ' field keeps whatever value it had before.
                If .Fields("X_PERMITIR_DESCONTO_ITEM").Value = True Then
                    X_Permite_Desconto = True
                End If
                .Close()
            End With
            rc_Pesquisa = Nothing
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the empresa settings for Codigo_Empresa. Three boolean columns are stored as 1 or 0,
    ''' and NR_TIPO_EMPRESA goes to Cod_Tipo_Empresa.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            st_Status.Text = String.Concat("Aguarde... Carregando Configurações Empresa.")
            Application.DoEvents()
            Dim rc_Pesquisa As New ADODB.Recordset
            Dim ws_Sql_Pesquisa As String = ""
            With rc_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                ws_Sql_Pesquisa = "SELECT NR_TIPO_EMPRESA, X_USA_CONTROLE_LOTES, X_USA_TIPO_EMBALAGEM, X_NATUREZA_ESTOQUE_USUARIO, X_USA_CONTROLE_ALMOXARIFADO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc_Pesquisa, ws_Sql_Pesquisa)
                ws_Sql_Pesquisa = String.Empty
                ' As with the user settings, the row is read without a RecordCount check, so a
                ' missing empresa row goes to the Catch with all values unchanged.
                If .Fields.Item("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If
                If .Fields.Item("X_USA_TIPO_EMBALAGEM").Value = True Then
                    Usa_Tipo_Embalagem = 1
                Else
                    Usa_Tipo_Embalagem = 0
                End If
                If .Fields.Item("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                    Usa_Controle_Natureza_Estoque = 1
                Else
                    Usa_Controle_Natureza_Estoque = 0
                End If
                Cod_Tipo_Empresa = .Fields.Item("NR_TIPO_EMPRESA").Value
                .Close()
            End With
            rc_Pesquisa = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads decimal-place counts, the X_NOME_VENDA_MATERIAIS flag and the default almoxarifado for
    ''' the current filial and empresa, then applies the counts as display formats on
    ''' dgv_Detalhamento.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = String.Concat("Aguarde... Carregando Configurações Filial.")
            Application.DoEvents()
            Dim rc_Pesquisa As New ADODB.Recordset
            Dim ws_Sql_Pesquisa As String = ""
            With rc_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                ws_Sql_Pesquisa = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, X_NOME_VENDA_MATERIAIS, NR_CASAS_DECIMAIS_VALOR_UNITARIO, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc_Pesquisa, ws_Sql_Pesquisa)
                ws_Sql_Pesquisa = String.Empty
                If .RecordCount > 0 Then
                    ' A null or non-numeric count leaves the previous value in place instead of
                    ' failing the whole load.
                    If IsNumeric(.Fields.Item("NR_CASAS_DECIMAIS_QUANTIDADES").Value) = True Then
                        Numero_Casas_Decimais_Quantidade = .Fields.Item("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If
                    If IsNumeric(.Fields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                    If .Fields.Item("X_NOME_VENDA_MATERIAIS").Value = True Then
                        X_Nome_Venda_Produto = True
                    Else
                        X_Nome_Venda_Produto = False
                    End If
                Else
                    ' With no filial row, the defaults are two decimals for both quantity and unit
                    ' value, and the flag is off.
                    X_Nome_Venda_Produto = False
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
                ' "n" plus the count is the .NET numeric format with group separators: a count of
                ' 3 gives "n3", which shows 1234.5 as 1,234.500 in an en-US culture. A count of 0
                ' or less leaves the column's format untouched.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If
                ' With no filial row this read is skipped and the previous default warehouse
                ' stays. A null or non-numeric code keeps the previous default warehouse.
                If .RecordCount > 0 AndAlso IsNumeric(.Fields.Item("CD_ALMOXARIFADO_PADRAO").Value) = True Then
                    Cod_Almoxarifado_Padrao = .Fields.Item("CD_ALMOXARIFADO_PADRAO").Value
                    Ds_Almoxarifado_Padrao = .Fields.Item("DS_ALMOXARIFADO_PADRAO").Value
                End If
                .Close()
            End With
            rc_Pesquisa = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills txt_PrReducao with the ICMS reduction configured for the product's type and the
    ''' client's UF. When no such configuration exists, the text box is left as it was.
    ''' </summary>
    Private Sub Get_Reducao_ICMS()
        Try
            ' A non-numeric product code exits before any query, because the code is placed
            ' directly in the CD_MATERIAL filter.
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If
            Dim tipoProduto As String
            st_Status.Text = "Aguarde... Buscando Tipo do Produto."
            Application.DoEvents()
            tipoProduto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

            Dim ufCliente As String
            st_Status.Text = "Aguarde... Buscando UF do Cliente."
            Application.DoEvents()
            ' The client's UF is looked up by the order number in frm_Pedidos.lbl_Cod, the order
            ' form's label, not by this form's ed_Pedido.
            ufCliente = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & Val(frm_Pedidos.lbl_Cod.Text), "", "")

            ' When the material lookup returns no numeric type, no reduction query runs.
            If IsNumeric(tipoProduto) Then
                st_Status.Text = "Aguarde... Verificando se Configuração de Redução de ICMS."
                Application.DoEvents()
                ' Single quotes in the UF are doubled so the value stays one SQL string literal.
                ' The count is checked first so that txt_PrReducao is overwritten only when a
                ' matching row exists.
                If Busca_Count("TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & tipoProduto & " AND DS_UF = '" & Replace(ufCliente, "'", "''") & "'") > 0 Then
                    st_Status.Text = "Aguarde... Buscando Redução de Icms."
                    Application.DoEvents()
                    txt_PrReducao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_RED_ICMS", "TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & tipoProduto & " AND DS_UF = '" & Replace(ufCliente, "'", "''") & "'", "", "")
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
