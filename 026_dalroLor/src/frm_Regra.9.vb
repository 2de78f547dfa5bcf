' Connects the formula editor on frm_Regra to shared helper routines. Each Click handler forwards
' the clicked item itself as sender, together with a fixed number, to Set_Regra, so one routine
' serves every item and receives the item object to act on. The number is the same across a region
' except for the five purchase-suggestion items, which pass 18 instead of 9. The two radio
' handlers choose which context menu txt_Formula shows on right-click. The focus handlers on
' txt_Formula call ComFocus with a prompt when the box gains focus and SemFocus when it loses
' focus.
Partial Public Class frm_Regra
    Inherits System.Windows.Forms.Form

#Region "Radio's Produtos - Servicos"
    ''' <summary>
    ''' CheckedChanged is raised both when the button becomes checked and when it is cleared. The
    ''' test looks only at Visible, so txt_Formula gets mnu_Observacao_Item on either change of
    ''' rb_Produtos. Visible reads False while the control or any of its parents is hidden, so a
    ''' change made before the form is shown leaves the menu as it was.
    ''' </summary>
    Private Sub rb_Produtos_CheckedChanged(sender As Object, e As EventArgs) Handles rb_Produtos.CheckedChanged
        If rb_Produtos.Visible = True Then
            txt_Formula.ContextMenuStrip = mnu_Observacao_Item
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the products radio, but this one installs
    ''' mnu_Faturamento_Observacao_Servicos. If checking one radio clears the other, both handlers
    ''' run. Each simply overwrites txt_Formula.ContextMenuStrip, so whichever handler runs last
    ''' decides the menu that stays.
    ''' </summary>
    Private Sub rb_Servicos_CheckedChanged(sender As Object, e As EventArgs) Handles rb_Servicos.CheckedChanged
        If rb_Servicos.Visible = True Then
            txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
        End If
    End Sub
#End Region

#Region "Focus"
    ''' <summary>
    ''' Despite its name, this handles txt_Formula, not a search box. GotFocus is the low-level
    ''' focus event and is raised on every focus change, including a programmatic Focus call, not
    ''' only when the user tabs or clicks in.
    ''' </summary>
    Private Sub txt_Texto_Procurar_GotFocus(sender As Object, e As EventArgs) Handles txt_Formula.GotFocus
        ' The prompt text is fixed here, and ComFocus also receives the form and the box. Changing
        ' the text shown for this box, or the 0 passed with it, is done only in this line.
        ComFocus(Me, txt_Formula, "Informe a Fórmula.", 0)
    End Sub
    ''' <summary>
    ''' Counterpart of the handler above. GotFocus and LostFocus alternate for one control, so each
    ''' ComFocus call for txt_Formula is followed by this SemFocus call once focus leaves.
    ''' </summary>
    Private Sub txt_Texto_Procurar_LostFocus(sender As Object, e As EventArgs) Handles txt_Formula.LostFocus
        ' SemFocus gets 1 where ComFocus got 0. Keep the two calls paired if either is moved to
        ' other events.
        SemFocus(Me, txt_Formula, 1)
    End Sub
#End Region

#Region "Itens"
#Region "Guia 06 - Item"
    ''' <summary>
    ''' The items in this region carry a GNRE_ prefix that their handler names drop; only the
    ''' Handles clause decides the wiring. Each handler passes the clicked item as sender plus 6.
    ''' The literal 06 is simply 6, because a leading zero has no effect on a Visual Basic integer
    ''' literal.
    ''' </summary>
    Private Sub AL_ICMS_GRADE_Click(sender As Object, e As EventArgs) Handles GNRE_AL_ICMS_GRADE.Click
        Set_Regra(sender, 06)
    End Sub
    Private Sub AL_ICMS_SUBST_GRADE_Click(sender As Object, e As EventArgs) Handles GNRE_AL_ICMS_SUBST_GRADE.Click
        Set_Regra(sender, 06)
    End Sub
    ''' <summary>
    ''' This item and the next differ only by _AJUSTAVEL in their names. Both reach Set_Regra with
    ''' 6, so the sender object is the only thing that tells them apart.
    ''' </summary>
    Private Sub NR_MARGEM_SITUACAO_TRIBUTARIA_GRADE_Click(sender As Object, e As EventArgs) Handles GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_GRADE.Click
        Set_Regra(sender, 06)
    End Sub
    Private Sub NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL_GRADE_Click(sender As Object, e As EventArgs) Handles GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL_GRADE.Click
        Set_Regra(sender, 06)
    End Sub
    ''' <summary>
    ''' The ICMS and ICMSST reduction items, here and in the next handler, likewise share the number
    ''' 6 and differ only in sender.
    ''' </summary>
    Private Sub NR_PERCENTUAL_RED_ICMS_GRADE_Click(sender As Object, e As EventArgs) Handles GNRE_NR_PERCENTUAL_RED_ICMS_GRADE.Click
        Set_Regra(sender, 06)
    End Sub
    Private Sub NR_PERCENTUAL_RED_ICMSST_GRADE_Click(sender As Object, e As EventArgs) Handles GNRE_NR_PERCENTUAL_RED_ICMSST_GRADE.Click
        Set_Regra(sender, 06)
    End Sub
    ''' <summary>
    ''' Last handler of this group. A new item needs its own handler with the same body and a
    ''' Handles clause naming it; without that clause its clicks reach no code at all.
    ''' </summary>
    Private Sub VL_PAUTA_GRADE_Click(sender As Object, e As EventArgs) Handles GNRE_VL_PAUTA_GRADE.Click
        Set_Regra(sender, 06)
    End Sub
#End Region

#Region "Guia 15 - Imposto Retido"
    ''' <summary>
    ''' Every handler in this region passes 15. Because the number is identical, the only per-item
    ''' information reaching Set_Regra is sender. For example, a click on IMPOSTORETIDO_VL_ICMS and
    ''' one on IMPOSTORETIDO_VL_ICMS_SUBST differ only in the object passed.
    ''' </summary>
    Private Sub IMPOSTORETIDO_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_NR_QUANTIDADE.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_TOTAL_CABECALHO_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_TOTAL_CABECALHO.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_MATERIAIS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_MATERIAIS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_AL_ICMS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_AL_ICMS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_AL_ICMS_SUBST.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_AL_IPI_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_AL_IPI.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_AL_FUNRURAL_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_AL_FUNRURAL.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_BASE_ICMS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_BASE_IPI.Click
        Set_Regra(sender, 15)
    End Sub
    ''' <summary>
    ''' Items in this region with similar names, such as VL_ICMS, VL_ICMS_SUBST and VL_IPI, are
    ''' still separate objects with separate handlers. Merging them into one handler would need
    ''' every item listed in its Handles clause.
    ''' </summary>
    Private Sub IMPOSTORETIDO_VL_ICMS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_ICMS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_ICMS_SUBST.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_IPI_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_IPI.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_PR_FCP_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_PR_FCP.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_PR_FCP_ST_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_PR_FCP_ST.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_OUTRAS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_OUTRAS_DESPESAS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_OUTRAS_DESPESAS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_FRETENF_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_FRETENF.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_SEGURO.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_FCP_ICMS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_FCP_ICMS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_FCP_ST_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_FCP_ST.Click
        Set_Regra(sender, 15)
    End Sub
    ''' <summary>
    ''' These two items have GNRE in their names, yet they pass 15 like the rest of this region, not
    ''' the 6 used by the GNRE_ items of the first group. The number follows the handler, not the
    ''' item name.
    ''' </summary>
    Private Sub IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_ICMS_ST_GNRE_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_ICMS_ST_GNRE.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_IRRF_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_IRRF.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_PIS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_PIS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_PIS_RETIDO_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_PIS_RETIDO.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_COFINS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_COFINS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_ISS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_ISS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_INSS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_INSS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_CSLL_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_CSLL.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub IMPOSTORETIDO_VL_DESCONTO_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_DESCONTO.Click
        Set_Regra(sender, 15)
    End Sub
    ''' <summary>
    ''' Last handler of the region; it passes 15 like all the others above it.
    ''' </summary>
    Private Sub IMPOSTORETIDO_VL_DESCONTO_ITENS_Click(sender As Object, e As EventArgs) Handles IMPOSTORETIDO_VL_DESCONTO_ITENS.Click
        Set_Regra(sender, 15)
    End Sub
#End Region

#Region "Guia 09 - Compras"
    ''' <summary>
    ''' Handlers here pass 9, written 09, except the five COMPRAS_SUGESTAO_ items at the end of the
    ''' region, which pass 18.
    ''' </summary>
    Private Sub COMPRAS_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles COMPRAS_NR_QUANTIDADE.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_UNITARIO.Click
        Set_Regra(sender, 09)
    End Sub
    ''' <summary>
    ''' The method name reads COMPRA_ while the item it handles is COMPRAS_VL_CUSTO_COMPRA. Renaming
    ''' the method changes nothing, but renaming the item requires updating this Handles clause.
    ''' </summary>
    Private Sub COMPRA_VL_CUSTO_COMPRA_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_CUSTO_COMPRA.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_TOTAL.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_AL_ICMS_Click(sender As Object, e As EventArgs) Handles COMPRAS_AL_ICMS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles COMPRAS_AL_ICMS_SUBST.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_AL_PIS_Click(sender As Object, e As EventArgs) Handles COMPRAS_AL_PIS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_AL_COFINS_Click(sender As Object, e As EventArgs) Handles COMPRAS_AL_COFINS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_AL_MARGEM_SUBST_Click(sender As Object, e As EventArgs) Handles COMPRAS_AL_MARGEM_SUBST.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_AL_IPI_Click(sender As Object, e As EventArgs) Handles COMPRAS_AL_IPI.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_AL_FCP_Click(sender As Object, e As EventArgs) Handles COMPRAS_AL_FCP.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_AL_FCP_ST_Click(sender As Object, e As EventArgs) Handles COMPRAS_AL_FCP_ST.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_FCP_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_FCP.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_FCP_ST_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_FCP_ST.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_BASE_ICMS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_BASE_IPI.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_BASE_FUNRURAL_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_BASE_FUNRURAL.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_ICMS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_ICMS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_ICMS_SUBST.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_IPI_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_IPI.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_FUNRURAL_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_FUNRURAL.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_FRETENF_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_FRETENF.Click
        Set_Regra(sender, 09)
    End Sub
    ''' <summary>
    ''' VL_FRETEAP here and the FRETEAP_PIS, FRETEAP_COFINS and FRETEAP_ICMS items further down each
    ''' have their own handler. All of them pass 9.
    ''' </summary>
    Private Sub COMPRAS_VL_FRETEAP_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_FRETEAP.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_SEGURO.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_OUTROS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_OUTROS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_DESCONTO_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_DESCONTO.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_OUTRAS_DESPESAS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_OUTRAS_DESPESAS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_CUSTO_OPERACAO_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_CUSTO_OPERACAO.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_PIS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_PIS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_COFINS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_COFINS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_DESCONTO_ITEM.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_DESPESAS_ACESSORIAS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_DESPESAS_ACESSORIAS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_ADUANEIRO_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_ADUANEIRO.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_PR_II_Click(sender As Object, e As EventArgs) Handles COMPRAS_PR_II.Click
        Set_Regra(sender, 09)
    End Sub
    ''' <summary>
    ''' An item with the matching name MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP sits in the margin
    ''' region. The purchase one passes 9 and the margin one passes 14, so matching names do not
    ''' imply the same number.
    ''' </summary>
    Private Sub COMPRAS_PR_CUSTO_ALOCADO_MARKUP_Click(sender As Object, e As EventArgs) Handles COMPRAS_PR_CUSTO_ALOCADO_MARKUP.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_PR_DESPESA_ALOCADA_MARKUP_Click(sender As Object, e As EventArgs) Handles COMPRAS_PR_DESPESA_ALOCADA_MARKUP.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_FRETEAP_PIS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_FRETEAP_PIS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_FRETEAP_COFINS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_FRETEAP_COFINS.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_OUTROS_CREDITOS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_OUTROS_CREDITOS.Click
        Set_Regra(sender, 09)
    End Sub
    ''' <summary>
    ''' VL_II here and PR_II above are separate items, both passing 9.
    ''' </summary>
    Private Sub COMPRAS_VL_II_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_II.Click
        Set_Regra(sender, 09)
    End Sub
    Private Sub COMPRAS_VL_FRETEAP_ICMS_Click(sender As Object, e As EventArgs) Handles COMPRAS_VL_FRETEAP_ICMS.Click
        Set_Regra(sender, 09)
    End Sub
    ''' <summary>
    ''' From here to the end of the region, handlers pass 18 rather than 9. Worked case: a click on
    ''' COMPRAS_SUGESTAO_NR_MESES calls Set_Regra with that item and 18, while a click on
    ''' COMPRAS_NR_QUANTIDADE calls it with that item and 9. The number travels with the handler,
    ''' not with the region heading.
    ''' </summary>
    Private Sub COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL_Click(sender As Object, e As EventArgs) Handles COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO_Click(sender As Object, e As EventArgs) Handles COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO_Click(sender As Object, e As EventArgs) Handles COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA_Click(sender As Object, e As EventArgs) Handles COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA.Click
        Set_Regra(sender, 18)
    End Sub
    ''' <summary>
    ''' Last of the five items that pass 18. An item added after it takes 18 only if its own handler
    ''' passes 18 explicitly.
    ''' </summary>
    Private Sub COMPRAS_SUGESTAO_NR_MESES_Click(sender As Object, e As EventArgs) Handles COMPRAS_SUGESTAO_NR_MESES.Click
        Set_Regra(sender, 18)
    End Sub
#End Region

#Region "Guia 14 - Margem de Lucro"
    ''' <summary>
    ''' All handlers in this region pass 14. Several items mirror names in the purchase region, such
    ''' as MARGEM_LUCRO_AL_ICMS and COMPRAS_AL_ICMS. Those reach Set_Regra with 14 and 9
    ''' respectively.
    ''' </summary>
    Private Sub MARGEM_LUCRO_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_NR_QUANTIDADE.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_UNITARIO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_TOTAL.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_AL_IPI_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_AL_IPI.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_AL_ICMS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_AL_ICMS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_IPI_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_IPI.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_ICMS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_ICMS.Click
        Set_Regra(sender, 14)
    End Sub
    ''' <summary>
    ''' PR_DESCONTO here and VL_DESCONTO at the end of the region are distinct items; both pass 14.
    ''' </summary>
    Private Sub MARGEM_LUCRO_PR_DESCONTO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_PR_DESCONTO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_DESCONTO_RATEADO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_OUTRAS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_FRETE_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_FRETE.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_AL_ICMS_SUBST.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_AL_MARGEM_SUBST_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_AL_MARGEM_SUBST.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_AL_PIS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_AL_PIS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_AL_COFINS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_AL_COFINS.Click
        Set_Regra(sender, 14)
    End Sub
    ''' <summary>
    ''' The base items for ICMS, ICMS_SUBST, IPI, PIS and COFINS in this region each have their own
    ''' handler, and all of them pass 14.
    ''' </summary>
    Private Sub MARGEM_LUCRO_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_BASE_ICMS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_ICMS_SUBST.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_BASE_IPI.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_PIS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_PIS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_COFINS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_COFINS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_BASE_PIS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_BASE_PIS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_BASE_COFINS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_BASE_COFINS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_SEGURO.Click
        Set_Regra(sender, 14)
    End Sub
    ''' <summary>
    ''' PR_REDUCAO and PR_REDUCAO_ST, the next handler, follow the same one-item, one-handler shape
    ''' with 14.
    ''' </summary>
    Private Sub MARGEM_LUCRO_PR_REDUCAO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_PR_REDUCAO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_PR_REDUCAO_ST_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_PR_REDUCAO_ST.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_PR_COMISSAO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_PR_COMISSAO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_COMISSAO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_COMISSAO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_FRETE_FOB_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_FRETE_FOB.Click
        Set_Regra(sender, 14)
    End Sub
    ''' <summary>
    ''' The four cost items that start here, CUSTO_MEDIO, CUSTO_FINAL, CUSTO_REPOSICAO and
    ''' CUSTO_GERENCIAL, each pass 14. Only their sender objects differ.
    ''' </summary>
    Private Sub MARGEM_LUCRO_VL_CUSTO_MEDIO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_CUSTO_MEDIO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_CUSTO_FINAL_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_CUSTO_FINAL.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_CUSTO_REPOSICAO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_CUSTO_REPOSICAO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_CUSTO_GERENCIAL_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_CUSTO_GERENCIAL.Click
        Set_Regra(sender, 14)
    End Sub
    ''' <summary>
    ''' VL_VENDA and VL_VENDA_DOIS, the next handler, are separate items with identical handler
    ''' bodies.
    ''' </summary>
    Private Sub MARGEM_LUCRO_VL_VENDA_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_VENDA.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_VENDA_DOIS_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_VENDA_DOIS.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_VL_MINIMO_VENDA_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_MINIMO_VENDA.Click
        Set_Regra(sender, 14)
    End Sub
    ''' <summary>
    ''' The _SUBGRUPO pair further down mirrors this pair and the next one. All four pass 14.
    ''' </summary>
    Private Sub MARGEM_LUCRO_NR_LUCRO_ESTIMADO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_NR_LUCRO_ESTIMADO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP.Click
        Set_Regra(sender, 14)
    End Sub
    Private Sub MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP.Click
        Set_Regra(sender, 14)
    End Sub
    ''' <summary>
    ''' Last handler of the margin region; it passes 14.
    ''' </summary>
    Private Sub MARGEM_LUCRO_VL_DESCONTO_Click(sender As Object, e As EventArgs) Handles MARGEM_LUCRO_VL_DESCONTO.Click
        Set_Regra(sender, 14)
    End Sub
#End Region

#Region "Guia 16 - Contabilizando"
    ''' <summary>
    ''' Every handler in this region passes 16.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_PRODUTOS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_PRODUTOS.Click
        Set_Regra(sender, 16)
    End Sub
    Private Sub CONTABILIZACAO_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_BASE_ICMS.Click
        Set_Regra(sender, 16)
    End Sub
    Private Sub CONTABILIZACAO_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 16)
    End Sub
    Private Sub CONTABILIZACAO_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_BASE_IPI.Click
        Set_Regra(sender, 16)
    End Sub
    ''' <summary>
    ''' This is the only handler in the file wired to two items: both CONTABILIZACAO_VL_ICMS and
    ''' CONTABILIZACAO_VL_ICMS_DESONERADO run it, and sender tells them apart. Code here must not
    ''' assume sender is CONTABILIZACAO_VL_ICMS. To give the second item its own handler, first
    ''' remove it from this Handles clause; otherwise both handlers run on one click.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_ICMS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_ICMS.Click, CONTABILIZACAO_VL_ICMS_DESONERADO.Click
        Set_Regra(sender, 16)
    End Sub
    Private Sub CONTABILIZACAO_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_ICMS_SUBST.Click
        Set_Regra(sender, 16)
    End Sub
    ''' <summary>
    ''' Last handler of the accounting region, passing 16 like the rest. This is also the end of the
    ''' outer Itens region.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_IPI_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_IPI.Click
        Set_Regra(sender, 16)
    End Sub
#End Region
#End Region

End Class
