Partial Public Class frm_PesqPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the detail grid of the tab on show (items, services, instalments or the invoices
    ''' generated) for the order on the current row of dgv_Pesquisa. Items follow every selected
    ''' order; the other tabs follow the current row only, as frm_PesqCompras_Ordem_Compra does.
    ''' </summary>
    Private Sub getSelectedTab()
        Try
            If tab_Principal.SelectedTab Is Nothing Then Exit Sub

            Dim pedidos As New List(Of Long)
            If dgv_Pesquisa.RowCount > 0 AndAlso dgv_Pesquisa.CurrentRow IsNot Nothing Then
                If tab_Principal.SelectedTab Is tab_Produtos AndAlso dgv_Pesquisa.SelectedRows.Count > 1 Then
                    For Each linhaGrid As DataGridViewRow In dgv_Pesquisa.SelectedRows
                        If IsNumeric(linhaGrid.Cells("CD_PEDIDO").Value) Then pedidos.Add(CLng(linhaGrid.Cells("CD_PEDIDO").Value))
                    Next
                ElseIf IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value) Then
                    pedidos.Add(CLng(dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value))
                End If
            End If
            ' Order codes are numbers read from the grid; 0 never exists, so an empty grid shows nothing.
            If pedidos.Count = 0 Then pedidos.Add(0)
            Dim filtro As String = "(CD_PEDIDO IN (" & String.Join(",", pedidos) & "))"

            If tab_Principal.SelectedTab Is tab_Produtos Then
                Carregar_Detalhe(dgv_Pesquisa_Itens, "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE " & filtro & " ORDER BY CD_PEDIDO, CD_ITEM", "SEL_PEDIDOS_ITENS", "Itens")
            ElseIf tab_Principal.SelectedTab Is tab_Servicos Then
                Carregar_Detalhe(dgv_Pesquisa_Servico, "SELECT * FROM DBO.SEL_PEDIDOS_SERVICOS WHERE " & filtro, "SEL_PEDIDOS_SERVICOS", "Serviços")
            ElseIf tab_Principal.SelectedTab Is tab_Parcelas Then
                Carregar_Detalhe(dgv_Pesquisa_Parcela, "SELECT CD_PEDIDO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA FROM DBO.SEL_PEDIDOS_PARCELAS WHERE " & filtro & " ORDER BY NR_PARCELA", "SEL_PEDIDOS_PARCELAS", "Parcelas")
            ElseIf tab_Principal.SelectedTab Is tab_Notas_Geradas Then
                Carregar_Detalhe(dgv_Pesquisa_Notas_Geradas,
                                 "SELECT DISTINCT NF.CD_LANCAMENTO, NF.NR_DOCUMENTO, NF.DT_EMISSAO, NF.VL_TOTAL " &
                                 "FROM DBO.TBL_PEDIDOS_NF_FATURAMENTO PNF " &
                                 "INNER JOIN DBO.TBL_NOTAS_FATURAMENTO NF ON NF.CD_LANCAMENTO = PNF.CD_LANCAMENTO_FATURAMENTO " &
                                 "WHERE " & Replace(filtro, "CD_PEDIDO", "PNF.CD_PEDIDO") & " ORDER BY NF.CD_LANCAMENTO",
                                 "NOTAS_GERADAS", "Notas Geradas")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>Fills one detail grid; only the columns laid out in the designer are shown.</summary>
    Private Sub Carregar_Detalhe(ByVal grade As DataGridView, ByVal sql As String, ByVal tabela As String, ByVal descricao As String)
        Dim dados As New DataSet
        Dim fonte As New BindingSource

        st_Pesquisa.Text = "Aguarde... Pesquisando " & descricao & "."
        Application.DoEvents()

        Set_Data_Pesquisa(sql, dados, tabela, 0)
        fonte.DataSource = dados
        fonte.DataMember = dados.Tables(tabela).TableName

        grade.AutoGenerateColumns = False
        grade.DataSource = fonte

        st_Pesquisa.Text = "Pronto."
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged_Detalhe(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        ' While a search is rebinding the grid, X_Pesquisou is False and Pesquisar loads the tab itself.
        If X_Pesquisou AndAlso dgv_Pesquisa.RowCount > 0 AndAlso pnl_Itens.Visible Then getSelectedTab()
    End Sub

    Private Sub tab_Principal_SelectedIndexChanged_Detalhe(sender As Object, e As EventArgs) Handles tab_Principal.SelectedIndexChanged
        If X_Pesquisou AndAlso dgv_Pesquisa.RowCount > 0 Then getSelectedTab()
    End Sub

End Class
