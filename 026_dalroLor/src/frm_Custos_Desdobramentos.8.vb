' Builds cost-breakdown searches: each button records this form's name, opens a search form
' through Centra_Pesquisa, stores a code in Tag and then calls Pesquisa. RetornarSqlPesquisaItens
' returns the SQL text for one billing-note item, chosen by Codigo_Pesquisado and the item box on
' frm_Notas_Faturamento_Itens.
Partial Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub btn_Pesq_Transferencias_Click(sender As Object, e As EventArgs) Handles btn_Pesq_Transferencias.Click

        frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Transferencias, "frm_Financeiro_Conta_Corrente_Transferencias", False, False)

        ' Tag is set after the search form is opened and before Pesquisa runs, so Pesquisa sees
        ' "6" here and "7" from the other-notes button.
        Me.Tag = "6"

        Call Pesquisa()

    End Sub

    Private Sub btn_Pesq_OutrasNotas_Click(sender As Object, e As EventArgs) Handles btn_Pesq_OutrasNotas.Click

        frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqOutras_Notas, "frm_Outras_Notas", False, False)

        Me.Tag = "7"

        Call Pesquisa()

    End Sub

    Private Function RetornarSqlPesquisaItens() As String

        Dim vSql = New System.Text.StringBuilder

        vSql.AppendLine("SELECT SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO, ")
        vSql.AppendLine("       CD_ENTIDADE, ")
        vSql.AppendLine("	    DS_ENTIDADE, ")
        vSql.AppendLine("	    DS_LOGIN,")
        vSql.AppendLine("	    SEL_NOTAS_FATURAMENTO_ITENS.DT_EMISSAO, ")
        vSql.AppendLine("	    DS_LOGIN, ")
        ' The net total adds tax, freight and other charges, then subtracts both discounts: 100 +
        ' 10 + 2 + 5 + 8 + 0 - 3 - 2 gives 120.
        vSql.AppendLine("	    SEL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL + SEL_NOTAS_FATURAMENTO_ITENS.VL_ICMS_SUBST +")
        vSql.AppendLine("	    SEL_NOTAS_FATURAMENTO_ITENS.VL_FCP_ST + SEL_NOTAS_FATURAMENTO_ITENS.Vl_IPI +")
        vSql.AppendLine("	    SEL_NOTAS_FATURAMENTO_ITENS.VL_FRETE + SEL_NOTAS_FATURAMENTO_ITENS.VL_OUTRAS -")
        vSql.AppendLine("	    SEL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_ITEM - SEL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_RATEADO AS VL_TOTAL,")
        vSql.AppendLine("	    (VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO) AS VL_DESCONTO ")
        vSql.AppendLine("FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS ")
        vSql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
        vSql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_FATURAMENTO.CD_CLIENTE")
        ' Codigo_Pesquisado is written into the text as it stands.
        vSql.AppendLine(String.Format("WHERE SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {0} AND ", Codigo_Pesquisado))

        ' Val reads the leading digits of the item box, so "12" gives 12 and an empty box gives 0.
        vSql.AppendLine(String.Format("      CD_ITEM = {0}", Val(frm_Notas_Faturamento_Itens.ed_Item.Text)))

        Return vSql.ToString

    End Function

End Class
