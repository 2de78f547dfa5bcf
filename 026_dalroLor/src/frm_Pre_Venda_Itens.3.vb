' Loads, resets, totals and renumbers the items of one pre-sale on this item-editing form, reading
' through ADO recordsets on the shared connection and filling the form's controls. Localizar fills
' the edit fields from one item row and then calls Carrega_Dados_Cabecalho, which copies the
' pre-sale code from frm_Pre_Venda into ed_Pedido. Carrega_Totais_Itens, Carrega_Grid_Itens and
' Atualiza_Item read that code, so the header copy has to come before them. Carrega_Totais_Itens
' reloads the grid and calls Formata_Campos, which Novo also calls to turn blank fields into
' formatted zeros. Every method sends exceptions to Trata_Erros with its own name attached.
Imports System.Data.SqlClient
Imports QSPEntidadesBLL
Imports QSPEntidadesDAL
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Enums
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Bll

Partial Public Class frm_Pre_Venda_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the item whose number is in Codigo_Pesquisado, within the pre-sale shown on
    ''' frm_Pre_Venda, and copies its columns into the edit controls.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no item is waiting to be loaded.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim vComando As String

            With TbPre_VendaItens
                ' State 1 is ADO's open state, so an earlier result is closed before the recordset
                ' is reused.
                If .State = 1 Then .Close()
                '        Monta o comando SQL
                vComando = "" +
                           "SELECT * FROM " _
                           + "DBO.SEL_PDV_PRE_VENDA_ITENS WHERE " _
                           + "(CD_PRE_VENDA = " + CStr(Val(frm_Pre_Venda.lbl_Cod.Text)) + ") AND " _
                           + "(CD_ITEM = " + CStr(Codigo_Pesquisado) + ")"

                ' The two 2 arguments are ADO's dynamic cursor and pessimistic lock.
                .Open( _
                        vComando, , 2, 2)

                ' Clearing the searched code makes a repeated call stop at the zero check until a
                ' new search sets it.
                Codigo_Pesquisado = Nothing
                vComando = ""

                ' ADO gives -1 when it cannot count a dynamic cursor, and this test handles that
                ' case the same as no row.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                Else
                    If IsNumeric(TbPre_VendaItens.Fields("CD_PRODUTO").Value) Then
                        ' X_Unidade_Inteira is fetched before the fields are copied so that
                        ' Formata_Campos, reached later through Carrega_Totais_Itens, already
                        ' knows whether the quantity must be whole.
                        X_Unidade_Inteira = Get_Unidade_Inteira(TbPre_VendaItens.Fields("CD_PRODUTO").Value)
                    End If
                End If

                ' Each column is copied only when it holds a usable value. A NULL leaves whatever
                ' text the control had before.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_PRODUTO").Value) Then
                    txt_Produto.Text = .Fields("CD_PRODUTO").Value
                End If

                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then
                    txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                End If

                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then
                    ' Keeps the quantity as it was loaded, apart from the text box the user can
                    ' edit.
                    itemQuantidadeOriginal = .Fields("NR_QUANTIDADE").Value
                End If

                If IsNumeric(.Fields("VL_UNITARIO").Value) Then
                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                End If

                If IsNumeric(.Fields("VL_TOTAL").Value) Then
                    ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                End If

                If IsNumeric(.Fields("VL_DESCONTO").Value) Then
                    txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                End If

                If IsNumeric(.Fields("PR_DESCONTO").Value) Then
                    txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                End If

                'Tabela codigo
                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                    lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                End If

                'Tabela entidade
                If IsNumeric(.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then
                    Cod_Tabela_Preco_Validar = .Fields("CD_TABELA_PRECO_ENTIDADE").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                If Not IsDBNull(.Fields("DS_DESCONTO_CASCATA").Value) Then
                    lbl_PrDesconto_Cascata.Text = .Fields("DS_DESCONTO_CASCATA").Value
                End If

                If IsNumeric(.Fields("CD_LOTE").Value) Then
                    txtLote.Text = .Fields("CD_LOTE").Value
                End If
                ' Runs even when CD_LOTE was NULL, using whatever text txtLote then holds.
                BuscaPesquisaSecundariaLote(txtLote.Text)

                'Motivo alteração
                If Not IsDBNull(.Fields("DS_MOTIVO_VL_UNITARIO").Value) Then
                    txt_Motivo_VlUnitario.Text = .Fields("DS_MOTIVO_VL_UNITARIO").Value
                    txt_Motivo_VlUnitario.Visible = True
                    lab_Motivo_VlUnitario.Visible = True
                Else
                    txt_Motivo_VlUnitario.Text = ""
                    txt_Motivo_VlUnitario.Visible = False
                    lab_Motivo_VlUnitario.Visible = False
                End If

                If Not IsDBNull(.Fields("IM_FOTO").Value) Then
                    ' The stored bytes become the picture through a MemoryStream. GDI+ needs that
                    ' stream to stay open for as long as the image is in use, so it is not
                    ' disposed here.
                    Dim Btyte As Byte() = .Fields("IM_FOTO").Value
                    Dim mstream As New System.IO.MemoryStream(Btyte)
                    pic_Produto.Image = System.Drawing.Image.FromStream(mstream)

                Else
                    pic_Produto.Image = Nothing
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_PRODUTO").Value) Then
                    lbl_Produto.Text = .Fields("DS_PRODUTO").Value
                End If

                If Not IsDBNull(.Fields("DS_TABELA_PRECO").Value) Then
                    lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & .Fields("DS_TABELA_PRECO").Value
                End If
            End With

            If Me.ActiveControl IsNot Nothing Then
                ' Keeps the text of the focused control as it stands after the load.
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The header copy comes first because the totals query and the grid query read the
            ' pre-sale code from ed_Pedido.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the edit fields for a new item. Comando picks the entry path: 0 is a user request
    ''' that may offer to save, and 2 also closes the item recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' A user who lacks permission to add or change items leaves before any field is
            ' touched.
            If Not ValidarPermissaoAdicionarAlterarItens() Then
                Exit Sub
            End If

            If Comando = 0 Then
                ' For a user request, a disabled New button ends the call.
                If Not btn_Novo.Enabled Then Exit Sub
                ' The save prompt appears only while Edit is disabled. Answering No still clears
                ' the fields.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo _
                        , MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            Else
                st_Status.Text = "Aguarde... Adicionando Novo Registro."
                Application.DoEvents()
            End If

            If Comando = 2 Then
                If TbPre_VendaItens.State = 1 Then TbPre_VendaItens.Close()
            End If

            Procedures.Type_Cast(Me)

            ' After the fields are cleared, this turns empty numeric boxes into formatted zeros.
            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

            Dim intQtdLinhas As Integer = dgv_Detalhamento.Rows.Count
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the pre-sale code, the customer code and name, and the discount-by-value flag from
    ''' frm_Pre_Venda into this form.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Pedido.Text = frm_Pre_Venda.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Pre_Venda.txt_Cliente.Text
            lbl_Fornecedor.Text = frm_Pre_Venda.lbl_Cliente.Text
            X_Usa_Desconto_Valor = frm_Pre_Venda.X_Usa_Desconto_Valor

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the total quantity, product value and discount boxes from the item table, then reloads
    ''' the grid and reformats the fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Dim vComando As String

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' The query is built and opened only while the recordset has no source. Later calls
            ' only requery it, so the pre-sale code in the SQL is the one that was in ed_Pedido
            ' when the command was first built.
            If TbPre_Venda_Total.Source = "" Then
                With TbPre_Venda_Total
                    If .State = 1 Then .Close()

                    ' This counts only the rows not cancelled, the ones the grid lists. ISNULL
                    ' makes a pre-sale with no items give 0 instead of NULL.
                    vComando = "" +
                               "SELECT ISNULL(COUNT(*),0) " _
                               + "AS NR_QUANTIDADE, " +
                               "ISNULL(SUM(VL_TOTAL),0) " +
                               "AS VL_PRODUTOS, " +
                               "ISNULL(SUM(VL_DESCONTO), 0) AS VL_DESCONTO " +
                               "FROM DBO.TBL_PDV_PRE_VENDA_ITENS " _
                               + "WHERE (CD_PRE_VENDA = " +
                               CStr(Val(ed_Pedido.Text)) + ") AND ISNULL(X_CANCELADO, 0) = 0"

                    Abrir_RecordSet(
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPre_Venda_Total, vComando)

                    vComando = ""
                End With
            End If

            With TbPre_Venda_Total
                ' Requery reruns the stored command so the totals include items saved since the
                ' last call.
                .Requery()

                ' Because the query aggregates, it always returns exactly one row, so reading the
                ' fields directly is valid even for an empty pre-sale.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
                ed_TotalVl_Desconto.Text = .Fields("VL_DESCONTO").Value
            End With

            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes every numeric box valid and sets its display precision, then recomputes the line total
    ''' from quantity and unit price.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any text that is not numeric becomes 0, so the CDbl conversions below cannot fail on
            ' blank fields.
            If Not IsNumeric(txt_VlUnitario.Text) Then
                txt_VlUnitario.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If

            If Not IsNumeric(txt_NrQuantidade.Text) Then
                txt_NrQuantidade.Text = 0
            End If

            If Not IsNumeric(txt_VlDesconto.Text) Then
                txt_VlDesconto.Text = 0
            End If

            If Not IsNumeric(txt_PrDesconto.Text) Then
                txt_PrDesconto.Text = 0
            End If

            If Not IsNumeric(ed_TotalQuantidade.Text) Then
                ed_TotalQuantidade.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then
                ed_TotalVl_Produtos.Text = 0
            End If

            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then
                Pr_Maximo_Desconto_Usuario = 0
            End If


            ' Numero_Casas_Decimais_Quantidade sets the number of decimals shown. For example,
            ' with 2, a quantity of 1234.5 shows as 1,234.50 (separators follow the culture).
            ' Values outside 0 to 7 leave the text as it is.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            'Inteiro
            If X_Unidade_Inteira = True Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                If Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    ' Shift+End selects from the caret to the end of the text while the quantity
                    ' box has focus.
                    SendKeys.Send("+{END}")
                End If
            End If

            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
            End Select

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            ' The line total is recalculated from the rounded display values and replaces any
            ' VL_TOTAL loaded from the row. For example, 3 × 10.50 gives 31.5, shown as 31.50.
            ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid to the non-cancelled items of the pre-sale in item order and restores the
    ''' previous selection and scroll position.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Grid_Itens As New DataSet
            Dim DataSource As New BindingSource

            Dim vComando As String = "" _
                                     + "SELECT * " _
                                     + "FROM DBO.SEL_PDV_PRE_VENDA_ITENS " _
                                     + "WHERE (CD_PRE_VENDA = " + CStr(Val(ed_Pedido.Text)) + ") AND X_CANCELADO = 0 " _
                                     + "ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            ' Set_Data_Pesquisa fills the DataSet under the table name that the binding below
            ' looks up.
            Set_Data_Pesquisa(vComando, Grid_Itens, "SEL_PDV_PRE_VENDA_ITENS", 0)

            DataSource.DataSource = Grid_Itens
            DataSource.DataMember = Grid_Itens.Tables("SEL_PDV_PRE_VENDA_ITENS").TableName

            dgv_Detalhamento.DataSource = DataSource

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."

            ElseIf dgv_Detalhamento.RowCount > 0 Then

                dgv_Detalhamento.ClearSelection()

                ' A row index of zero or more restores the row that was selected before the reload
                ' and scrolls back to iTopRow, so refreshing does not lose the user's place.
                If Linha_Atual >= 0 Then

                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If

            End If
            Loading_Fim(False)
            vComando = ""

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM from 1 upward for every row of the pre-sale, cancelled ones included, in
    ''' item order.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbItemVend As ADODB.Recordset = New ADODB.Recordset
            Dim vComando As String

            ' CursorLocation 3 is a client-side cursor, so the rows and their old CD_ITEM values
            ' stay as they were read, while the UPDATEs below change the table.
            With TbItemVend
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                vComando = "" +
                           "SELECT * FROM DBO.TBL_PDV_PRE_VENDA_ITENS " +
                           "WHERE (CD_PRE_VENDA = " + CStr(Val(ed_Pedido.Text)) + ") ORDER BY CD_ITEM"

                Abrir_RecordSet(
                    System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbItemVend, vComando)
                vComando = ""

                If .RecordCount > 0 Then
                    Dim Nr_Item As Integer = 1
                    .MoveFirst()
                    While .EOF = False
                        ' Each row is found by its old number and given the next number in
                        ' sequence. For example, items 2, 5 and 7 become 1, 2 and 3. The ascending
                        ' order means each new number is no higher than the old one.
                        CnBanco.Execute( _
                            "UPDATE DBO.TBL_PDV_PRE_VENDA_ITENS SET CD_ITEM = " _
                            + CStr(Nr_Item) + " WHERE (CD_PRE_VENDA = " _
                            + CStr(Val(ed_Pedido.Text)) + ") AND (CD_ITEM = " _
                            & .Fields("CD_ITEM").Value & ")")
                        Nr_Item = Nr_Item + 1
                        .MoveNext()
                    End While
                End If

                ' The local recordset is closed here because it is created inside this method and
                ' used nowhere else.
                .Close()
            End With

            TbItemVend = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
