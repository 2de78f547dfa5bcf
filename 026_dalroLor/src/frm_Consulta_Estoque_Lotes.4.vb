' Searches lot-level stock for a product or lot and shows the rows in the stock grid, earliest
' expiry first. Get_Estoque first checks the inputs through the main form's shared ErrorProvider
' and stops with a message if any field is still flagged. It then builds a WHERE filter from the
' company, branch, lot, excluded-lot list and product fields. A per-branch configuration flag
' chooses between plain stock and stock net of certain invoice items. The result is loaded into
' Ds_Estoque_Filiais and exposed through Bs_Estoque_Filiais to both the navigator and the grid,
' and the main form's status bar reports progress.
Partial Public Class frm_Consulta_Estoque_Lotes
    Inherits System.Windows.Forms.Form

    Private Sub Get_Estoque()
        Try
            ' Raises the error only when both the product and the lot are non-numeric, so a lot
            ' number alone is enough to search.
            If Not IsNumeric(txt_Produto.Text) And Not IsNumeric(txt_Lote.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.",
                                         ErrorIconAlignment.MiddleLeft)
            End If

            ' This check covers every error set on the form, not just the one above, so a field
            ' flagged elsewhere also blocks the search.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly,
                       My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Filtro As String = ""

            ' The always-true first condition lets each later optional condition start with " AND
            ' " without checking whether it is the first.
            Filtro = "(CD_MATERIAL > 0)"

            If IsNumeric(txt_Empresa.Text) = True Then
                Filtro = Filtro & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) = True Then
                Filtro = Filtro & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            If IsNumeric(txt_Lote.Text) = True Then
                Filtro = Filtro & " AND (CD_LOTE = " & txt_Lote.Text & ")"
            End If

            If Variaveis.loteIndisponivel <> "" Then
                ' The shared list is placed verbatim inside the NOT IN parentheses, so it must
                ' already hold valid list contents such as comma-separated lot codes.
                Filtro = Filtro + String.Format(" AND (CD_LOTE NOT IN ({0}))", Variaveis.loteIndisponivel)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            ' DoEvents lets the status bar repaint before the blocking query runs on the UI
            ' thread.
            Application.DoEvents()

            If IsNumeric(txt_Produto.Text) = True Then
                Filtro = Filtro & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"

                If cmb_Filtro_Produto_Lote.SelectedIndex = 1 Then
                    ' With option 1 selected, a row must match the product on both CD_MATERIAL and
                    ' CD_MATERIAL_LOTE, so this narrows the plain product match.
                    Filtro = Filtro & " AND (CD_MATERIAL_LOTE = " & txt_Produto.Text & ")"
                End If
            End If

            Dim Rst_Lancamento As New ADODB.Recordset
            Dim Select_CMD As New Text.StringBuilder


            Loading_Inicia(False)

            ' Clearing the dataset and the old row filter keeps earlier results and the previous
            ' "NR_ESTOQUE > 0" filter from carrying into the new search.
            Ds_Estoque_Filiais.Clear()
            Bs_Estoque_Filiais.Filter = ""

            ' The flag is read for the logged-in company and branch, not for txt_Empresa or
            ' txt_Filial. When it is false, NR_ESTOQUE is returned as stored.
            If Not CBool(Funcoes.Busca_Campo_Tabela("", "", "X_VALIDAR_QUANTIDADE_LOTE_VENDAS_ABERTAS",
                                              "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                              "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " And CD_FILIAL = " &
                                              Variaveis.Codigo_Filial, "", "")) Then

                Select_CMD.AppendLine("SELECT")
                Select_CMD.AppendLine("	NR_ESTOQUE,")
                Select_CMD.AppendLine("	CD_LOTE,")
                Select_CMD.AppendLine("	DS_LOTE,")
                Select_CMD.AppendLine("	CD_MATERIAL,")
                Select_CMD.AppendLine("	DS_MATERIAL,")
                Select_CMD.AppendLine("	DT_VENCIMENTO,")
                Select_CMD.AppendLine("	DT_FABRICACAO,")
                Select_CMD.AppendLine("	CD_GRUPO,")
                Select_CMD.AppendLine("	VL_MINIMO_VENDA,")
                Select_CMD.AppendLine("	NR_LOTE_ORIGINAL,")
                Select_CMD.AppendLine("	DS_FORNECEDOR,")
                Select_CMD.AppendLine("	VL_VENDA,")
                Select_CMD.AppendLine("	CD_FILIAL,")
                Select_CMD.AppendLine("	CD_EMPRESA,")
                Select_CMD.AppendLine("	CD_SAFRA,")
                Select_CMD.AppendLine("	DS_SAFRA,")
                Select_CMD.AppendLine("	DS_ESPECIE,")
                Select_CMD.AppendLine("	DS_PENEIRA,")
                Select_CMD.AppendLine("	DS_CERTIFICADO")
                Select_CMD.AppendLine("FROM")
                Select_CMD.AppendLine("	DBO.SEL_CONSULTA_ESTOQUE_KARDEX_LOTES")
                Select_CMD.AppendLine(String.Format("WHERE {0} ", Filtro))
                ' Grouping by every selected column collapses duplicate view rows into one, the
                ' same as a DISTINCT.
                Select_CMD.AppendLine("GROUP BY")
                Select_CMD.AppendLine("	NR_ESTOQUE,")
                Select_CMD.AppendLine("	CD_LOTE,")
                Select_CMD.AppendLine("	DS_LOTE,")
                Select_CMD.AppendLine("	CD_MATERIAL,")
                Select_CMD.AppendLine("	DS_MATERIAL,")
                Select_CMD.AppendLine("	DT_VENCIMENTO,")
                Select_CMD.AppendLine("	DT_FABRICACAO,")
                Select_CMD.AppendLine("	CD_GRUPO,")
                Select_CMD.AppendLine("	VL_MINIMO_VENDA,")
                Select_CMD.AppendLine("	NR_LOTE_ORIGINAL,")
                Select_CMD.AppendLine("	DS_FORNECEDOR,")
                Select_CMD.AppendLine("	VL_VENDA,")
                Select_CMD.AppendLine("	CD_FILIAL,")
                Select_CMD.AppendLine("	CD_EMPRESA,")
                Select_CMD.AppendLine("	CD_SAFRA,")
                Select_CMD.AppendLine("	DS_SAFRA,")
                Select_CMD.AppendLine("	DS_ESPECIE,")
                Select_CMD.AppendLine("	DS_PENEIRA,")
                Select_CMD.AppendLine("	DS_CERTIFICADO")
            Else
                ' This branch reports stock minus the summed quantities of invoice items with
                ' CD_STATUS = 1 for the same company, branch, material and lot. For example, stock
                ' 100 with matching items of 20 and 10 gives 70. With no matching items, the inner
                ' ISNULL turns the empty sum into 0 and the stock stays 100. A null stock gives 0
                ' through the outer ISNULL.
                Select_CMD.AppendLine("SELECT")
                Select_CMD.AppendLine("	ISNULL(NR_ESTOQUE - ")
                Select_CMD.AppendLine("        ISNULL((")
                Select_CMD.AppendLine("            SELECT SUM(TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE)")
                Select_CMD.AppendLine("            FROM TBL_NOTAS_FATURAMENTO ")
                Select_CMD.AppendLine("            JOIN TBL_NOTAS_FATURAMENTO_ITENS ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO ")
                Select_CMD.AppendLine("            WHERE TBL_NOTAS_FATURAMENTO.CD_EMPRESA = SEL_CONSULTA_ESTOQUE_KARDEX_LOTES.CD_EMPRESA")
                Select_CMD.AppendLine("              AND TBL_NOTAS_FATURAMENTO.CD_FILIAL = SEL_CONSULTA_ESTOQUE_KARDEX_LOTES.CD_FILIAL")
                Select_CMD.AppendLine("              AND TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL = SEL_CONSULTA_ESTOQUE_KARDEX_LOTES.CD_MATERIAL")
                Select_CMD.AppendLine("              AND TBL_NOTAS_FATURAMENTO_ITENS.CD_LOTE = SEL_CONSULTA_ESTOQUE_KARDEX_LOTES.CD_LOTE")
                Select_CMD.AppendLine("              AND TBL_NOTAS_FATURAMENTO.CD_STATUS = 1")
                ' The computed column keeps the NR_ESTOQUE alias so the grid, the row filter and
                ' the sort below work the same in both branches.
                Select_CMD.AppendLine("        ), 0), 0) AS NR_ESTOQUE,")
                Select_CMD.AppendLine("	CD_LOTE,")
                Select_CMD.AppendLine("	DS_LOTE,")
                Select_CMD.AppendLine("	CD_MATERIAL,")
                Select_CMD.AppendLine("	DS_MATERIAL,")
                Select_CMD.AppendLine("	DT_VENCIMENTO,")
                Select_CMD.AppendLine("	DT_FABRICACAO,")
                Select_CMD.AppendLine("	CD_GRUPO,")
                Select_CMD.AppendLine("	VL_MINIMO_VENDA,")
                Select_CMD.AppendLine("	NR_LOTE_ORIGINAL,")
                Select_CMD.AppendLine("	DS_FORNECEDOR,")
                Select_CMD.AppendLine("	VL_VENDA,")
                Select_CMD.AppendLine("	CD_FILIAL,")
                Select_CMD.AppendLine("	CD_EMPRESA,")
                Select_CMD.AppendLine("	CD_SAFRA,")
                Select_CMD.AppendLine("	DS_SAFRA,")
                Select_CMD.AppendLine("	DS_ESPECIE,")
                Select_CMD.AppendLine("	DS_PENEIRA,")
                Select_CMD.AppendLine("	DS_CERTIFICADO")
                Select_CMD.AppendLine("FROM")
                Select_CMD.AppendLine("	DBO.SEL_CONSULTA_ESTOQUE_KARDEX_LOTES")
                Select_CMD.AppendLine(String.Format("WHERE {0} ", Filtro))
                Select_CMD.AppendLine("GROUP BY")
                Select_CMD.AppendLine("	NR_ESTOQUE,")
                Select_CMD.AppendLine("	CD_LOTE,")
                Select_CMD.AppendLine("	DS_LOTE,")
                Select_CMD.AppendLine("	CD_MATERIAL,")
                Select_CMD.AppendLine("	DS_MATERIAL,")
                Select_CMD.AppendLine("	DT_VENCIMENTO,")
                Select_CMD.AppendLine("	DT_FABRICACAO,")
                Select_CMD.AppendLine("	CD_GRUPO,")
                Select_CMD.AppendLine("	VL_MINIMO_VENDA,")
                Select_CMD.AppendLine("	NR_LOTE_ORIGINAL,")
                Select_CMD.AppendLine("	DS_FORNECEDOR,")
                Select_CMD.AppendLine("	VL_VENDA,")
                Select_CMD.AppendLine("	CD_FILIAL,")
                Select_CMD.AppendLine("	CD_EMPRESA,")
                Select_CMD.AppendLine("	CD_SAFRA,")
                Select_CMD.AppendLine("	DS_SAFRA,")
                Select_CMD.AppendLine("	DS_ESPECIE,")
                Select_CMD.AppendLine("	DS_PENEIRA,")
                Select_CMD.AppendLine("	DS_CERTIFICADO")
            End If

            ' The table name passed here must match the one looked up in DataMember two lines
            ' below, or that lookup finds no table.
            Set_Data_Pesquisa(Select_CMD.ToString(), Ds_Estoque_Filiais, "SEL_CONSULTA_ESTOQUE_KARDEX_LOTES", 0)
            Bs_Estoque_Filiais.DataSource = Ds_Estoque_Filiais
            Bs_Estoque_Filiais.DataMember = Ds_Estoque_Filiais.Tables("SEL_CONSULTA_ESTOQUE_KARDEX_LOTES").TableName
            nav_Bar.BindingSource = Bs_Estoque_Filiais

            ' Index 0 hides rows with zero or negative stock on the client side. In the netted
            ' branch this uses the net figure, so a lot whose whole stock is covered by matching
            ' invoice items disappears.
            If cmb_Sem_Estoque.SelectedIndex = 0 Then
                Bs_Estoque_Filiais.Filter = "(NR_ESTOQUE > 0)"
            End If

            ' Sorting by expiry and then by lot description puts the lot that expires first at the
            ' top of the grid.
            Bs_Estoque_Filiais.Sort = "DT_VENCIMENTO ASC, DS_LOTE ASC"
            dgv_Estoque.DataSource = Bs_Estoque_Filiais

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

            ' Focus is returned only when the product box is enabled, because focusing a disabled
            ' control would have no effect.
            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If
        Catch ex As Exception
            ' The reflected method name is appended so the reported error shows both the form name
            ' and the routine where it happened.
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name), Me.Name,
                             Nothing)
        End Try
    End Sub


End Class
