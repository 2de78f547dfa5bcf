' Drives the raw-material detail screen of a service order, for an order opened from either the
' full or the simplified service-order form, named in frm_Chamou_Detalhamento. Header fields are
' copied from the calling form, and ed_Ordem then keys every query here. The linked-items grid
' fills ed_Item_Vinculado and ed_Produto_Vinculado, and those two values filter the raw-material
' grid, so the linked grid must load first. Branch settings fix how many decimals the quantity and
' unit-price boxes and grid columns show. Formata_Campos then replaces non-numeric text with
' defaults and recomputes the line total.
Imports System.Data.SqlClient
Imports ADODB
Imports MRG.Controls.UI
Imports System.Text
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports System.Reflection
Imports System.Windows.Forms
Imports dalroLor.Utils

Partial Public Class frm_Ordem_Servico_Materia_Prima
    Inherits Form

    ''' <summary>
    ''' Resets the form for a new raw-material line. It stops without change when the
    ''' edit-permission check fails, or when the calling order's status is 2 or 7. Comando selects
    ''' extra steps: 0 may save first and 2 closes the items recordset. Any other value goes
    ''' straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            If Not ValidarEdicaoPermissaoSituacao("NOVO") Then
                Exit Sub
            End If

            ' The status test reads the same caller the header was loaded from. A caller name
            ' matching neither case skips the test.
            Select Case frm_Chamou_Detalhamento

                Case "frm_Ordem_Servico"

                    If frm_Ordem_Servico.ed_Status.Text = 2 OrElse frm_Ordem_Servico.ed_Status.Text = 7 Then
                        Exit Sub
                    End If

                Case "frm_Ordem_Servico_Simplificado"

                    If frm_Ordem_Servico_Simplificado.ed_Status.Text = 2 OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text = 7 Then
                        Exit Sub
                    End If

            End Select

            ' DoEvents lets the status text repaint before the rest of the work runs on the UI
            ' thread.
            st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            ' For Comando 0 the call is refused while btn_Novo is disabled. Otherwise, when
            ' btn_Editar is disabled and the simplified form's status is blank or not 7, the user
            ' is asked whether to save through Gravar(0) before the reset.
            If Comando = 0 Then

                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) OrElse (frm_Ordem_Servico_Simplificado.ed_Status.Text) <> 7 Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Gravar(0)

                        End If

                    End If

                End If

            End If

            If Comando = 2 Then

                ' State 1 is ADODB's open state. Closing only an open recordset avoids the error
                ' ADODB raises when Close is called on a closed one.
                If TbOrdem_ServicoItens.State = 1 Then

                    TbOrdem_ServicoItens.Close()

                End If

            End If

            Type_Cast(Me)

            ' Runs after Type_Cast so the boxes it touches get numeric defaults and decimal
            ' formatting before the buttons are switched.
            Formata_Campos()

            Controla_Botoes(1)


            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the order code, customer, issue date and user from whichever form opened this one.
    ''' The ed_Ordem value set here is the key that the totals and both grid queries read, so this
    ''' must run before them.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."

            Application.DoEvents()

            Select Case frm_Chamou_Detalhamento

                Case "frm_Ordem_Servico"

                    ed_Ordem.Text = frm_Ordem_Servico.lbl_Cod.Text
                    ed_Cliente.Text = frm_Ordem_Servico.txt_Cliente.Text
                    lbl_Cliente.Text = frm_Ordem_Servico.lbl_Cliente.Text
                    ed_DtEmissao.Text = frm_Ordem_Servico.txt_DtEmissao.Text
                    ed_Usuario.Text = frm_Ordem_Servico.lbl_Usuario.Text

                Case "frm_Ordem_Servico_Simplificado"

                    ed_Ordem.Text = frm_Ordem_Servico_Simplificado.lbl_Cod.Text
                    ed_Cliente.Text = frm_Ordem_Servico_Simplificado.txt_Cliente.Text
                    lbl_Cliente.Text = frm_Ordem_Servico_Simplificado.lbl_Cliente.Text
                    ed_DtEmissao.Text = frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text
                    ed_Usuario.Text = frm_Ordem_Servico_Simplificado.lbl_Usuario.Text

            End Select

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Shows the count and value sum of every raw-material row of the order, then reloads the item
    ''' grid and reformats the boxes. The recordset is built and opened only while its Source is
    ''' empty. Later calls just Requery, so the order code is fixed into the query the first time it
    ''' opens.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."

            Application.DoEvents()

            If TbOrdem_Servico_Total.Source = "" Then

                With TbOrdem_Servico_Total

                    If .State = 1 Then
                        .Close()
                    End If

                End With

                ' ISNULL around SUM turns an order with no rows into 0 instead of NULL. For
                ' example, an order with no rows gives 0 for both quantity and total, and three
                ' rows of 10, 20 and 5 give 3 and 35.
                Dim sSQL As String = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, " +
                                     "ISNULL(SUM(VL_TOTAL),0) AS VL_PRODUTOS " +
                                     "FROM DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA " +
                                     "WHERE (CD_ORDEM = " + Valor_Numerico_Sql(ed_Ordem.Text) + ")"

                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbOrdem_Servico_Total, sSQL)

                sSQL = String.Empty

            End If

            With TbOrdem_Servico_Total

                ' Requery refreshes the rows from the database, so totals reflect saves made since
                ' the recordset was opened.
                .Requery()

                ed_TotalQuantidade.Text = .Fields.Item("NR_QUANTIDADE").Value
                ed_TotalVl_Produtos.Text = .Fields.Item("VL_PRODUTOS").Value

            End With

            Carrega_Grid_Itens()

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the branch's decimal-place settings and applies them to the four numeric grid columns.
    ''' A client-side cursor is used so RecordCount returns a real row count. With no matching row
    ''' both counts become 2. When the row holds a non-numeric value, the count already in the
    ''' shared variable is kept.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."

            Application.DoEvents()

            Dim TbConfig As New Recordset
            Dim sSQL As String = ""

            With TbConfig

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' Codigo_Filial and Codigo_Empresa are concatenated straight into the filter. The view
            ' is expected to return at most one row, and only the first row is read.
            sSQL = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, " +
                   "NR_CASAS_DECIMAIS_VALOR_UNITARIO, " +
                   "CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO " +
                   "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " +
                   "WHERE CD_FILIAL = " & Codigo_Filial &
                   " AND CD_EMPRESA = " & Codigo_Empresa

            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbConfig, sSQL)

            sSQL = String.Empty

            If TbConfig.RecordCount > 0 Then

                'Verificação do Número de casas decimais para as quantidade
                If IsNumeric(TbConfig.Fields.Item("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                    Numero_Casas_Decimais_Quantidade = TbConfig.Fields.Item("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                End If

                'Verificação do Número de casas decimais para valor unitário
                If IsNumeric(TbConfig.Fields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = TbConfig.Fields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                End If

            Else

                Numero_Casas_Decimais_Quantidade = 2

                Numero_Casas_Decimais_Vl_Unitario = 2

            End If

            'Formatação de Datagrid para valores quantitativos.
            If Numero_Casas_Decimais_Quantidade > 0 Then
                Me.dgv_Detalhamento.Columns.Item("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
            End If

            'Formatação de Datagrid para valores quantitativos convertidos.
            If Numero_Casas_Decimais_Quantidade > 0 Then
                Me.dgv_Detalhamento.Columns.Item("NR_QUANTIDADE_CONVERTIDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
            End If

            'Formatação de Datagrid para valores unitários.
            If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                Me.dgv_Detalhamento.Columns.Item("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
            End If

            'Formatação de Datagrid para valores unitários convertidos.
            If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                Me.dgv_Detalhamento.Columns.Item("VL_UNITARIO_CONVERTIDO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
            End If

            ' The recordset is closed and released here, but an exception before this point skips
            ' the close.
            TbConfig.Close()

            TbConfig = Nothing

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    '**************************************************************************************************
    '* Rotina para formatar os campos com seu valor correspondente                                    *
    '* Data: 17/01/2006                                                                               *
    '**************************************************************************************************
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            If Not IsNumeric(txt_VlUnitario.Text) Then
                txt_VlUnitario.Text = "0"
            End If

            If Not IsNumeric(txt_NrQuantidade.Text) Then
                txt_NrQuantidade.Text = "1"
            End If

            If Not IsNumeric(ed_TotalQuantidade.Text) Then
                ed_TotalQuantidade.Text = "0"
            End If

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then
                ed_TotalVl_Produtos.Text = "0"
            End If

            If Not IsNumeric(ed_TotalVl_Desconto.Text) Then
                ed_TotalVl_Desconto.Text = "0"
            End If

            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = "0"
            End If

            If Not IsNumeric(lbl_VlUnitario_Convertido.Text) Then
                lbl_VlUnitario_Convertido.Text = "0"
            End If

            If Not IsNumeric(lbl_NrQuantidade_Convertida.Text) Then
                lbl_NrQuantidade_Convertida.Text = "0"
            End If

            'Formatar a quantidade conforme o número de casas decimais vinculada a filial
            Select Case Numero_Casas_Decimais_Quantidade

                Case 0
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#0")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#0")
                Case 1
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#0.0")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,#0.0")
                Case 2
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,##0.00")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,##0.00")
                Case 3
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,###0.000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,###0.000")
                Case 4
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,####0.0000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,####0.0000")
                Case 5
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#####0.00000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,#####0.00000")
                Case 6
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,######0.000000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,######0.000000")
                Case 7
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#######0.0000000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,#######0.0000000")

            End Select

            'Formatar o valor unitário conforme o número de casas decimais vinculada a filial
            Select Case Numero_Casas_Decimais_Vl_Unitario

                Case 0
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#0")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#0")
                Case 1
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#0.0")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#0.0")
                Case 2
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,##0.00")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,##0.00")
                Case 3
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,###0.000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,###0.000")
                Case 4
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,####0.0000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,####0.0000")
                Case 5
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#####0.00000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#####0.00000")
                Case 6
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,######0.000000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,######0.000000")
                Case 7
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#######0.0000000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#######0.0000000")

            End Select

            ' The totals use the fixed Standard format, independent of the branch decimal settings
            ' used for quantity and price.
            ed_TotalQuantidade.Text = Format$(ed_TotalQuantidade.Text, "Standard")

            ed_TotalVl_Produtos.Text = Format$(ed_TotalVl_Produtos.Text, "Standard")

            ed_TotalVl_Desconto.Text = Format$(ed_TotalVl_Desconto.Text, "Standard")

            ' The line total is computed from the already rounded boxes, so it matches what the
            ' user sees. For example, quantity 3.000 times price 2.50 gives 7.5 before the
            ' Standard formatting below.
            ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)

            ed_VlTotal.Text = Format$(ed_VlTotal.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the raw-material rows of the current order that belong to the selected linked product
    ''' and item. It leaves the grid unchanged while no numeric linked item is set. After binding,
    ''' it reselects the row in Linha_Atual and scrolls to iTopRow, so the user keeps their place
    ''' after a reload.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            If Not IsNumeric(ed_Item_Vinculado.Text) Then
                Exit Sub
            End If

            Dim sSQL As New StringBuilder
            Dim Ds As New DataSet
            Dim BS As New BindingSource

            sSQL.AppendFormat("SELECT{0}", vbNewLine)
            sSQL.AppendFormat("	CD_ID, CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO,{0}", vbNewLine)
            sSQL.AppendFormat("	NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO,{0}", vbNewLine)
            ' The converted total is computed by the query as unit price times converted quantity,
            ' not read from a stored column.
            sSQL.AppendFormat("	VL_UNITARIO * NR_QUANTIDADE_CONVERTIDA AS VL_TOTAL_CONVERTIDA, VL_TOTAL, CD_ITEM_VINCULADO{0}", vbNewLine)
            sSQL.AppendFormat("FROM{0}", vbNewLine)
            sSQL.AppendFormat("	DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA{0}", vbNewLine)
            sSQL.AppendFormat("WHERE{0}", vbNewLine)
            ' All three filter values go through Valor_Numerico_Sql. A non-numeric order or
            ' product code throws, and the Catch reports it instead of querying.
            sSQL.AppendFormat("	(CD_ORDEM = {0}) AND (CD_MATERIAL_VINCULADO = {1}) AND (CD_ITEM_VINCULADO = {2}) ORDER BY CD_ITEM{3}",
                                                    Valor_Numerico_Sql(ed_Ordem.Text), Valor_Numerico_Sql(ed_Produto_Vinculado.Text), Valor_Numerico_Sql(ed_Item_Vinculado.Text), vbNewLine)

            st_Status.Text = "Aguarde... Pesquisando Itens."

            Application.DoEvents()

            Loading_Inicia(False)

            ' Set_Data_Pesquisa fills Ds with a table named "SEL_ORDEM_SERVICO_MATERIA_PRIMA", and
            ' the binding below looks the table up by that same name.
            Set_Data_Pesquisa(sSQL.ToString, Ds, "SEL_ORDEM_SERVICO_MATERIA_PRIMA", 0)

            BS.DataSource = Ds

            BS.DataMember = Ds.Tables.Item("SEL_ORDEM_SERVICO_MATERIA_PRIMA").TableName

            dgv_Detalhamento.DataSource = BS

            If dgv_Detalhamento.RowCount = 0 Then

                st_Status.Text = "Nenhum Registro Localizado."

            Else

                If dgv_Detalhamento.RowCount > 0 Then
                    dgv_Detalhamento.ClearSelection()
                    ' The saved row is reapplied only when it still fits the new row count. For
                    ' example, after a delete leaves 4 rows, a saved index of 4 is skipped and
                    ' nothing is selected.
                    If (Linha_Atual >= 0 And Linha_Atual < dgv_Detalhamento.RowCount) Then
                        dgv_Detalhamento.Rows.Item(0).Selected = False
                        dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True
                        dgv_Detalhamento.Rows.Item(Linha_Atual).Cells(0).Selected = True
                        dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                    End If
                End If

            End If

            Loading_Fim(False)

            sSQL.Clear()

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads every item of the current order into the linked-products grid and restores the
    ''' previous selection. When no linked item is chosen yet, the grid's current row fills
    ''' ed_Item_Vinculado, ed_Produto_Vinculado and lbl_Produto_Vinculado. That is what later lets
    ''' Carrega_Grid_Itens pass its numeric check and filter the raw materials.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Vinculados()

        Try

            Dim Ds As New DataSet
            Dim BS As New BindingSource
            Dim sSQL As String = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = " + Valor_Numerico_Sql(ed_Ordem.Text) + ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens - Vinculados."

            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(sSQL, Ds, "SEL_ORDEM_SERVICO_ITENS", 0)

            BS.DataSource = Ds

            BS.DataMember = Ds.Tables.Item("SEL_ORDEM_SERVICO_ITENS").TableName

            dgv_Produtos_Vinculado.DataSource = BS

            If dgv_Produtos_Vinculado.RowCount = 0 Then

                st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' The test uses > 0 rather than >= 0, so row 0 is never reselected this way. It
                ' stays as the grid leaves it after binding.
                If Linha_Atual_Vinculado > 0 And Linha_Atual_Vinculado < dgv_Produtos_Vinculado.RowCount Then

                    dgv_Produtos_Vinculado.Rows.Item(0).Selected = False
                    dgv_Produtos_Vinculado.Rows.Item(Linha_Atual_Vinculado).Selected = True

                End If

            End If

            Loading_Fim(False)

            sSQL = String.Empty

            ' Existing linked values are kept, so a reload does not move the user off the product
            ' they chose. Only an empty box is seeded.
            If Trim(ed_Item_Vinculado.Text) = "" Then

                If (dgv_Produtos_Vinculado.RowCount > 0) Then

                    ed_Item_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells.Item("CD_ITEM_VINCULADO").Value
                    ed_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells.Item("CD_MATERIAL_VINCULADO").Value
                    lbl_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells.Item("DS_MATERIAL_VINCULADO").Value

                End If

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Turns a number typed under the current culture into SQL literal text with a dot decimal
    ''' separator. For example, under pt-BR "1.234,5" becomes 1234.5 and is returned as "1234.5".
    ''' Text that is not a number makes CDec throw, and the caller's Catch handles it.
    ''' </summary>
    Private Function Valor_Numerico_Sql(ByVal Valor As String) As String
        Return CDec(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
