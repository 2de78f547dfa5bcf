' Sets up the search grids of the entry-invoice screen and loads the items of the selected entry
' for a return. Alinha_Header aligns header cells by column name and turns off column
' auto-generation. Pesquisar_Itens_Devolucao reads CD_ENTRADA from the current row of
' dgv_Pesquisa. It fills the user's rows in TMP_DEVOLUCOES_AUTOMATICAS from the invoice items when
' none exist yet, then binds those rows to dgv_Pesquisa_Itens through the form-level
' Ds_Pesquisa_Itens and Dt_Adapter_Itens. Both routines send errors to Procedures.Trata_Erros and
' do not rethrow them.
Imports ADODB
Imports System.Text

Partial Public Class frm_PesqNotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Subs do frm_PesqNotaFiscal_Entrada"

    ''' <summary>
    ''' Looks up every column by name, so it must run after the grids' columns exist. An unknown
    ''' name throws, and the catch reports it and skips all later assignments. AutoGenerateColumns
    ''' is set to False on each grid so that later binding, such as the one in
    ''' Pesquisar_Itens_Devolucao, does not add columns for every data field.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pesquisa.Columns("CD_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("X_IMPORTAR_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS_INTEGRACAO_MIVORIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_CHAVE_MIVORIO_TRIBUTARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ESPECIE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_SINTEGRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_SERIE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_CPFCNPJ_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.AutoGenerateColumns = False

            ' Hides the unit and total value columns of the items grid. Their headers are still
            ' aligned below, so the layout stays set if they are shown again.
            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").Visible = False
            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").Visible = False

            dgv_Pesquisa_Itens.Columns("X_IMPORTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("AL_MARGEM_SUBST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_CONVERTIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_CONVERTIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.AutoGenerateColumns = False

            dgv_Pesquisa_Parcela.Columns("DT_VENCIMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("NR_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Parcela.Columns("VL_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela.Columns("VL_SALDO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela.AutoGenerateColumns = False

            dgv_Pesquisa_Parcela_Baixa.Columns("DT_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela_Baixa.Columns("VL_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Parcela_Baixa.Columns("VL_JURO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela_Baixa.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela_Baixa.Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela_Baixa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The grid can reuse one editing control for different cells, so the decimal-key handler is
    ''' removed first. This keeps it from stacking up or staying on other columns. Removing a
    ''' handler that was never attached does nothing.
    ''' </summary>
    Private Sub dgv_Pesquisa_Itens_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa_Itens.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Procedures.Grid_Numeros_Decimal

        ' Only the column at index 5 gets decimal-only key filtering. The check uses the column's
        ' position, not its name, so reordering the columns changes which cell is filtered.
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 5
                AddHandler e.Control.KeyPress, AddressOf Procedures.Grid_Numeros_Decimal

        End Select

    End Sub

    ''' <summary>
    ''' When X_Pesquisa is True, the user's temporary rows for this entry are deleted and rebuilt
    ''' from the invoice items. When it is False, rows that already exist are kept along with any
    ''' quantities edited in them.
    ''' </summary>
    Private Sub Pesquisar_Itens_Devolucao(X_Pesquisa As Boolean)

        Try

            ' Exits before Loading_Inicia, so a hidden items grid starts no loading state.
            If Not dgv_Pesquisa_Itens.Visible Then Exit Sub
            Call Loading_Inicia(False)

            Dim sSQL As String = ""

            Dim rs_Pesquisa As New Recordset

            Dim Cd_Lancamento As String = "0"

            Dim sFiltroItem As String = ""

            If dgv_Pesquisa.RowCount > 0 Then
                Cd_Lancamento = CStr(dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value)
            End If

            Dim nr_Lancamento As Long
            ' Only a value that parses as a Long is put into the SQL text below. Anything else,
            ' such as an empty cell, falls back to "0".
            If Not Long.TryParse(Cd_Lancamento, nr_Lancamento) Then Cd_Lancamento = "0"

            sFiltroItem = "(CD_ENTRADA = " & Cd_Lancamento & ")"
            ' Runs only when the items grid has rows, and before the grid is bound again, while
            ' its current row still belongs to the data loaded before.
            If dgv_Pesquisa_Itens.RowCount > 0 Then Call Excluir_Item_Devolucao_Parcial(CStr((dgv_Pesquisa_Itens.CurrentRow.Cells("CD_ENTRADA_ITEM").Value())))

            Dim Bs_Pesquisa_Itens As New BindingSource

            ' A new DataSet is made on each call. Filling a table that already exists would add
            ' the new rows after the old ones.
            Ds_Pesquisa_Itens = New DataSet
            Ds_Pesquisa_Itens.Clear()

            ' The CFOP filter, when not blank, narrows only the query that fills the temporary
            ' table. The final query at the end does not use it.
            If Trim(Filtro_CFOP_Dados_Automatico) <> "" Then sFiltroItem = sFiltroItem & " AND " & Filtro_CFOP_Dados_Automatico

            If X_Pesquisa Then

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                ' Lets the status bar repaint before the delete runs synchronously.
                Application.DoEvents()

                ' The delete is limited to this entry and this user, so other users' rows are not
                ' touched.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS WHERE CD_LANCAMENTO = " & Cd_Lancamento & " AND CD_USUARIO = " & CStr(Variaveis.Codigo_Usuario))

            End If

            ' Fills the table only when the user has no rows for this entry. After the delete
            ' above the count is zero, so X_Pesquisa = True always leads to a refill.
            If Funcoes.Busca_Count("TMP_DEVOLUCOES_AUTOMATICAS", "CD_USUARIO = " & CStr(Variaveis.Codigo_Usuario) & " AND " & "CD_LANCAMENTO = " & Cd_Lancamento) <= 0 Then

                With rs_Pesquisa

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. A
                    ' server-side forward-only cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSQL = "SELECT CD_ITEM, CD_ID, CD_ENTRADA, " &
                           "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL, TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.DS_MATERIAL, " &
                           "NR_QUANTIDADE, VL_DESCONTO AS VL_DESCONTO_RATEADO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO," &
                           "ISNULL (TBL_MATERIAIS.CD_IDENTIFICACAO, '') AS CD_IDENTIFICACAO " &
                           "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                           "JOIN TBL_MATERIAIS ON TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL " &
                           "WHERE " & sFiltroItem

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Pesquisa, sSQL)
                    sSQL = String.Empty

                    If rs_Pesquisa.RecordCount > 0 Then

                        Dim rs_tmp As New Recordset

                        With rs_tmp

                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            sSQL = "SELECT * FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS WHERE (CD_ID = 0)"

                            ' This recordset is opened with a dynamic cursor and pessimistic
                            ' locking so that AddNew/Update can write to it. It serves only to add
                            ' the copied rows.
                            .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            sSQL = String.Empty

                            Do While Not rs_Pesquisa.EOF

                                Call .AddNew()
                                .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                .Fields("CD_MATERIAL").Value = rs_Pesquisa.Fields("CD_MATERIAL").Value
                                .Fields("DS_MATERIAL").Value = rs_Pesquisa.Fields("DS_MATERIAL").Value
                                .Fields("CD_LANCAMENTO").Value = rs_Pesquisa.Fields("CD_ENTRADA").Value
                                .Fields("CD_ID_ITEM").Value = rs_Pesquisa.Fields("CD_ID").Value
                                .Fields("CD_ITEM").Value = rs_Pesquisa.Fields("CD_ITEM").Value
                                .Fields("NR_QUANTIDADE").Value = rs_Pesquisa.Fields("NR_QUANTIDADE").Value
                                ' The quantity to import and the balance both start at the full
                                ' invoiced quantity. For example, an item with 10 units gets
                                ' NR_QUANTIDADE_IMPORTAR = 10 and NR_QUANTIDADE_SALDO = 10.
                                .Fields("NR_QUANTIDADE_IMPORTAR").Value = rs_Pesquisa.Fields("NR_QUANTIDADE").Value
                                .Fields("NR_QUANTIDADE_SALDO").Value = rs_Pesquisa.Fields("NR_QUANTIDADE").Value
                                .Fields("VL_DESCONTO_RATEADO").Value = rs_Pesquisa.Fields("VL_DESCONTO_RATEADO").Value
                                .Fields("NR_QUANTIDADE_CONVERTIDA").Value = rs_Pesquisa.Fields("NR_QUANTIDADE_CONVERTIDA").Value
                                .Fields("VL_UNITARIO_CONVERTIDO").Value = rs_Pesquisa.Fields("VL_UNITARIO_CONVERTIDO").Value

                                ' Unit discount is the prorated discount divided by the quantity.
                                ' For example, 5.00 over 4 units gives 1.25. For a quantity of
                                ' zero or less the division is skipped and the field is not set.
                                If CDbl(rs_Pesquisa.Fields("NR_QUANTIDADE").Value) > 0 Then .Fields("VL_DESCONTO_RATEADO_UNITARIO").Value = rs_Pesquisa.Fields("VL_DESCONTO_RATEADO").Value / rs_Pesquisa.Fields("NR_QUANTIDADE").Value

                                .Fields("CD_IDENTIFICACAO").Value = rs_Pesquisa.Fields("CD_IDENTIFICACAO").Value
                                ' Each copied item starts with a return percentage of 100.
                                rs_tmp.Fields("PR_DEVOLUCAO").Value = 100
                                .Update()

                                rs_Pesquisa.MoveNext()

                            Loop

                            .Close()

                        End With

                        ' Called only after at least one item was copied. The True argument is
                        ' passed as given.
                        Call Atualizar_Quantidades_Devolucao(Cd_Lancamento, True)

                    End If

                    .Close()

                End With

                rs_Pesquisa = Nothing

            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."

            ' Reads the rows back from the temporary table rather than from the invoice.
            ' CD_LANCAMENTO comes back as CD_ENTRADA, and NR_QUANTIDADE_IMPORTAR_ITEM is always
            ' the constant 0.
            sSQL = "SELECT CD_ID, CD_MATERIAL, CD_USUARIO, CD_LANCAMENTO AS CD_ENTRADA, CD_ID_ITEM, CD_ITEM, " &
                   "DS_MATERIAL, NR_QUANTIDADE, NR_QUANTIDADE_IMPORTAR, 0 AS NR_QUANTIDADE_IMPORTAR_ITEM, " &
                   "NR_QUANTIDADE_SALDO, NR_QUANTIDADE_FATURADA, X_IMPORTAR, VL_DESCONTO_RATEADO, CD_CME, DS_CME, " &
                   "NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, CD_IDENTIFICACAO " &
                   "FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS " &
                   "WHERE CD_LANCAMENTO = " & Cd_Lancamento & " AND CD_USUARIO = " & CStr(Variaveis.Codigo_Usuario)

            ' The OleDb adapter opens its own connection from the ADO connection string, so it
            ' sees only rows the ADO inserts above have already written.
            Dt_Adapter_Itens = New OleDb.OleDbDataAdapter(sSQL, ConexaoBd.CnBanco.ConnectionString)

            Dt_Adapter_Itens.Fill(Ds_Pesquisa_Itens, "TMP_DEVOLUCOES_AUTOMATICAS")

            Bs_Pesquisa_Itens.DataSource = Ds_Pesquisa_Itens
            Bs_Pesquisa_Itens.DataMember = Ds_Pesquisa_Itens.Tables("TMP_DEVOLUCOES_AUTOMATICAS").TableName

            dgv_Pesquisa_Itens.DataSource = Bs_Pesquisa_Itens

            Dim sSb As New StringBuilder

            ' Builds a standard numeric format from the configured number of decimals. For
            ' example, 3 gives "n3", which shows 1234.5 as 1,234.500 under a culture that uses
            ' commas. With 0 or fewer decimals the columns keep their current format.
            If nrDecimaisQtdEntrada > 0 Then

                sSb.Append("n")
                sSb.Append(nrDecimaisQtdEntrada)

                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").DefaultCellStyle.Format = sSb.ToString()
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_CONVERTIDA").DefaultCellStyle.Format = sSb.ToString()
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").DefaultCellStyle.Format = sSb.ToString()
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").DefaultCellStyle.Format = sSb.ToString()
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").DefaultCellStyle.Format = sSb.ToString()
                ' Clearing the builder stops the unit-value format below from being added to the
                ' quantity format. Without it, "n3" would become "n3n2".
                sSb.Clear()

            End If

            ' The same formatting, here for the converted unit value column only.
            If nrDecimaisVlUnitarioEntrada > 0 Then

                sSb.Append("n")
                sSb.Append(nrDecimaisVlUnitarioEntrada)

                dgv_Pesquisa_Itens.Columns("VL_UNITARIO_CONVERTIDO").DefaultCellStyle.Format = sSb.ToString()
                sSb.Clear()

            End If

            sFiltroItem = String.Empty
            sSQL = String.Empty

            Call Loading_Fim(False)

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

End Class
