' Routes clicks from many form controls into one shared call, Set_Regra, with the clicked control
' as sender and a fixed integer chosen by the control's group. Controls prefixed MARKUP_ and
' OBS_NF_ pass 8, MARKUP_OP_ controls pass 11, MARKUP_MINIMO_OP_ controls pass 18, and OBS_ITEM_
' controls pass 10. The handlers keep no state and do no work of their own, so what a click does
' depends on Set_Regra and on which integer reaches it. Each handler is wired by its Handles
' clause, which Visual Basic resolves against the form's WithEvents controls.
Imports Mivorio.Empresarial.Bibliotecas.Servidor
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Regra
    Inherits System.Windows.Forms.Form

#Region "MARKUP"
    ''' <summary>
    ''' Despite its name, this handler is bound to MARKUP_NR_LUCRO_MINIMO_ESTIMADO, because the
    ''' Handles clause decides which control fires it, not the method name. The control whose name
    ''' matches this method, MARKUP_NR_LUCRO_ESTIMADO_MATERIAL, is handled further down by a method
    ''' with a _1 suffix. Visual Basic needs that suffix because two Subs with the same name and
    ''' signature cannot coexist in one class.
    ''' </summary>
    Private Sub MARKUP_NR_LUCRO_ESTIMADO_MATERIAL_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_LUCRO_MINIMO_ESTIMADO.Click
        ' Every handler in the MARKUP region passes 8. The sender is the control whose Click was
        ' raised, so one call shape serves every control in the group, and the EventArgs are not
        ' passed on. Moving a control into another group means changing this integer as well as
        ' the Handles clause.
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_VENDA_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_VENDA.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_PR_DESPESAS_FIXAS_Click(sender As Object, e As EventArgs) Handles MARKUP_PR_DESPESAS_FIXAS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_PR_DESPESAS_FIXAS_ST_Click(sender As Object, e As EventArgs) Handles MARKUP_PR_DESPESAS_FIXAS_ST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_COFINS_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_COFINS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_PIS_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_PIS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_ICMS_DENTRO_UF_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_ICMS_DENTRO_UF.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The name and binding are crossed with the next handler: this one fires for
    ''' MARKUP_VL_CUSTO_MEDIO_KARDEX and the next for MARKUP_VL_CUSTO_MEDIO. Both pass 8 and forward
    ''' sender, so the same call results either way. Anyone renaming or deleting one of them by its
    ''' method name must check the Handles clause first.
    ''' </summary>
    Private Sub MARKUP_VL_CUSTO_MEDIO_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_CUSTO_MEDIO_KARDEX.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' Fires for MARKUP_VL_CUSTO_MEDIO, the counterpart of the handler just above.
    ''' </summary>
    Private Sub MARKUP_MARKUP_VL_CUSTO_MEDIO_KARDEX_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_CUSTO_MEDIO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_UNITARIO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_CUSTO_OPERACAO_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_CUSTO_OPERACAO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_DESPESAS_ACESSORIAS_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_DESPESAS_ACESSORIAS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_DESCONTO_ITEM.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_DESCONTO_RATEADO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_OUTRAS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_OUTRAS_DESPESAS_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_OUTRAS_DESPESAS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_SEGURO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_FRETE_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_FRETE.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_IPI_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_IPI.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_CUSTO_FINAL_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_CUSTO_FINAL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_VL_CUSTO_FINAL_MEDIO_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_CUSTO_FINAL_MEDIO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_PIS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_PIS_DACON_ENTRADA.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_COFINS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_COFINS_DACON_ENTRADA.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_PIS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_PIS_DACON_SAIDA.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_COFINS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_COFINS_DACON_SAIDA.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_IPI_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_IPI.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_NR_PERCENTUAL_RED_ICMS_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_PERCENTUAL_RED_ICMS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_AL_II_MATERIAL_Click(sender As Object, e As EventArgs) Handles MARKUP_AL_II_MATERIAL.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' Bound to MARKUP_NR_MARGEM_ST_MATERIAL, a name that differs from this method's, so a search
    ''' by control name finds this handler only through its Handles clause.
    ''' </summary>
    Private Sub MARKUP_NR_MARGEM_SITUACAO_TRIBUTARIA_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_MARGEM_ST_MATERIAL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_PR_DESPESA_ALOCADA_MARKUP_Click(sender As Object, e As EventArgs) Handles MARKUP_PR_DESPESA_ALOCADA_MARKUP.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_PR_CUSTO_ALOCADO_MARKUP_Click(sender As Object, e As EventArgs) Handles MARKUP_PR_CUSTO_ALOCADO_MARKUP.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL and MARKUP_NR_LUCRO_MINIMO_ESTIMADO are separate
    ''' controls with separate handlers. Both pass 8, so a click on either yields the same integer,
    ''' and only sender tells them apart.
    ''' </summary>
    Private Sub MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The _1 suffix keeps this Sub distinct from MARKUP_NR_LUCRO_ESTIMADO_MATERIAL_Click, which is
    ''' wired to a different control. This one runs only because of its Handles clause, so its
    ''' method name has no effect on which click reaches it.
    ''' </summary>
    Private Sub MARKUP_NR_LUCRO_ESTIMADO_MATERIAL_Click_1(sender As Object, e As EventArgs) Handles MARKUP_NR_LUCRO_ESTIMADO_MATERIAL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub MARKUP_NR_LUCRO_ESTIMADO_TABELA_PRECO_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_LUCRO_ESTIMADO_TABELA_PRECO.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' This is the last of the thirty-six MARKUP handlers. A new MARKUP_ control wired the same way
    ''' would pass 8 like the rest, so the integer alone would not tell it apart from the OBS_NF_
    ''' controls that also pass 8.
    ''' </summary>
    Private Sub MARKUP_NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO.Click
        Set_Regra(sender, 8)
    End Sub
#End Region

#Region "MARKUP OP MÍNIMA"
    ''' <summary>
    ''' Every handler in the MARKUP OP MÍNIMA region passes 18. Its twenty controls mirror the
    ''' twenty in MARKUP OP suffix for suffix. For example, a click on MARKUP_MINIMO_OP_VL_VENDA and
    ''' a click on MARKUP_OP_VL_VENDA differ in sender and in integer (18 against 11) but share the
    ''' same call shape.
    ''' </summary>
    Private Sub MARKUP_MINIMO_OP_VL_TOTAL_CUSTO_CONSUMO_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_VL_TOTAL_CUSTO_CONSUMO.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_VL_UNITARIO_CUSTO_CONSUMO_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_VL_UNITARIO_CUSTO_CONSUMO.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_NR_QUANTIDADE_PRODUZIDA_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_NR_QUANTIDADE_PRODUZIDA.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_NR_QUANTIDADE_SOLICITADA_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_NR_QUANTIDADE_SOLICITADA.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_VL_VENDA_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_VL_VENDA.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_VL_CUSTO_FINAL_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_VL_CUSTO_FINAL.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_AL_ICMS_DENTRO_UF_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_AL_ICMS_DENTRO_UF.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_NR_LUCRO_ESTIMADO_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_NR_LUCRO_ESTIMADO.Click
        Set_Regra(sender, 18)
    End Sub
    ''' <summary>
    ''' Bound to MARKUP_MINIMO_OP_NR_LUCRO_MINIMO_ESTIMADO, a control name that carries the
    ''' _ESTIMADO the method name drops.
    ''' </summary>
    Private Sub MARKUP_MINIMO_OP_NR_LUCRO_MINIMO_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_NR_LUCRO_MINIMO_ESTIMADO.Click
        Set_Regra(sender, 18)
    End Sub
    ''' <summary>
    ''' The four LUCRO controls in this group, the plain and MINIMO ones and their _SUBGRUPO
    ''' variants, all pass the same 18. Which one was clicked is known only from sender.
    ''' </summary>
    Private Sub MARKUP_MINIMO_OP_NR_LUCRO_ESTIMADO_SUBGRUPO_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_NR_LUCRO_ESTIMADO_SUBGRUPO.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_AL_PIS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_AL_PIS_DACON_ENTRADA.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_AL_COFINS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_AL_COFINS_DACON_ENTRADA.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_AL_PIS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_AL_PIS_DACON_SAIDA.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_AL_COFINS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_AL_COFINS_DACON_SAIDA.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_PR_CUSTO_ALOCADO_MARKUP_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_PR_CUSTO_ALOCADO_MARKUP.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_PR_DESPESA_ALOCADA_MARKUP_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_PR_DESPESA_ALOCADA_MARKUP.Click
        Set_Regra(sender, 18)
    End Sub
    ''' <summary>
    ''' This group and MARKUP OP both use PR_II as the suffix. In the MARKUP region the closest
    ''' control is named MARKUP_AL_II_MATERIAL, so the three groups do not share identical suffixes,
    ''' and a search must allow for that.
    ''' </summary>
    Private Sub MARKUP_MINIMO_OP_PR_II_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_PR_II.Click
        Set_Regra(sender, 18)
    End Sub
    Private Sub MARKUP_MINIMO_OP_NR_MARGEM_SITUACAO_TRIBUTARIA_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_NR_MARGEM_SITUACAO_TRIBUTARIA.Click
        Set_Regra(sender, 18)
    End Sub
    ''' <summary>
    ''' The 18 is written out in each of the twenty handlers of this region. Changing the group's
    ''' integer means editing every one of them the same way, because a handler left at another
    ''' value would send its control's clicks with a different integer.
    ''' </summary>
    Private Sub MARKUP_MINIMO_OP_AL_IPI_Click(sender As Object, e As EventArgs) Handles MARKUP_MINIMO_OP_AL_IPI.Click
        Set_Regra(sender, 18)
    End Sub
#End Region

#Region "MARKUP OP"
    ''' <summary>
    ''' Every handler in the MARKUP OP region passes 11, and its controls follow the same order and
    ''' suffixes as MARKUP OP MÍNIMA. For example, clicking MARKUP_OP_AL_IPI calls Set_Regra with
    ''' that control and 11, while its counterpart MARKUP_MINIMO_OP_AL_IPI calls it with its own
    ''' control and 18.
    ''' </summary>
    Private Sub MARKUP_OP_VL_TOTAL_CUSTO_CONSUMO_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_VL_TOTAL_CUSTO_CONSUMO.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_VL_UNITARIO_CUSTO_CONSUMO_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_VL_UNITARIO_CUSTO_CONSUMO.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_NR_QUANTIDADE_PRODUZIDA_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_NR_QUANTIDADE_PRODUZIDA.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_NR_QUANTIDADE_SOLICITADA_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_NR_QUANTIDADE_SOLICITADA.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_VL_VENDA_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_VL_VENDA.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_VL_CUSTO_FINAL_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_VL_CUSTO_FINAL.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_AL_ICMS_DENTRO_UF_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_AL_ICMS_DENTRO_UF.Click
        Set_Regra(sender, 11)
    End Sub
    ''' <summary>
    ''' Bound to MARKUP_OP_NR_LUCRO_ESTIMADO, because the _MATERIAL in the method name is not part
    ''' of the control name.
    ''' </summary>
    Private Sub MARKUP_OP_NR_LUCRO_ESTIMADO_MATERIAL_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_NR_LUCRO_ESTIMADO.Click
        Set_Regra(sender, 11)
    End Sub
    ''' <summary>
    ''' Fires for MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO, the full control name behind this shorter
    ''' method name.
    ''' </summary>
    Private Sub MARKUP_OP_NR_LUCRO_MINIMO_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_NR_LUCRO_ESTIMADO_SUBGRUPO_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_NR_LUCRO_ESTIMADO_SUBGRUPO.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Click
        Set_Regra(sender, 11)
    End Sub
    ''' <summary>
    ''' The four DACON handlers, PIS and COFINS with ENTRADA and SAIDA, appear in all three markup
    ''' groups. Each group passes its own integer (8, 11 or 18), so the same suffix can reach
    ''' Set_Regra with three different values.
    ''' </summary>
    Private Sub MARKUP_OP_AL_PIS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_AL_PIS_DACON_ENTRADA.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_AL_COFINS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_AL_COFINS_DACON_ENTRADA.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_AL_PIS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_AL_PIS_DACON_SAIDA.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_AL_COFINS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_AL_COFINS_DACON_SAIDA.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_PR_CUSTO_ALOCADO_MARKUP_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_PR_CUSTO_ALOCADO_MARKUP.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_PR_DESPESA_ALOCADA_MARKUP_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_PR_DESPESA_ALOCADA_MARKUP.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_PR_II_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_PR_II.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub MARKUP_OP_NR_MARGEM_SITUACAO_TRIBUTARIA_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_NR_MARGEM_SITUACAO_TRIBUTARIA.Click
        Set_Regra(sender, 11)
    End Sub
    ''' <summary>
    ''' This closes the MARKUP OP group. As in the other groups, each handler forwards only sender
    ''' and the integer, not e.
    ''' </summary>
    Private Sub MARKUP_OP_AL_IPI_Click(sender As Object, e As EventArgs) Handles MARKUP_OP_AL_IPI.Click
        Set_Regra(sender, 11)
    End Sub
#End Region

#Region "OBS"
    ''' <summary>
    ''' The OBS region mixes two integers: handlers for OBS_NF_ controls pass 8, the same value the
    ''' MARKUP region uses, while OBS_ITEM_ controls pass 10. This first handler is named
    ''' OBS_VL_INSS_Click but is bound to OBS_NF_VL_INSS, so it belongs to the 8 set, which the
    ''' method name alone would not show.
    ''' </summary>
    Private Sub OBS_VL_INSS_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_INSS.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' Like its neighbours, this handler is bound to an OBS_NF_ control despite its shorter method
    ''' name, which is why it passes 8.
    ''' </summary>
    Private Sub OBS_VL_ISS_RETIDO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_ISS_RETIDO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_VL_ISS_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_ISS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_VL_INSS_RETIDO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_INSS_RETIDO.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' From here the handlers serve OBS_ITEM_ controls and pass 10. For example, clicking
    ''' OBS_ITEM_VL_FRETE calls Set_Regra with that control and 10, whereas clicking MARKUP_VL_FRETE
    ''' calls it with MARKUP_VL_FRETE and 8, so a shared suffix does not mean a shared integer.
    ''' </summary>
    Private Sub OBS_ITEM_VL_FRETE_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_FRETE.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_SEGURO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_OUTRAS.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_DESCONTO_RATEADO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_DESCONTO_ITEM.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' DIA, MES and ANO are wired exactly like the other OBS_ITEM_ controls and pass 10 too,
    ''' because these handlers treat every control in the group the same regardless of its name.
    ''' </summary>
    Private Sub OBS_ITEM_DIA_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_DIA.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_MES_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_MES.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_ANO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_ANO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_DS_OBS_LOTE_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_DS_OBS_LOTE.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' Bound to OBS_ITEM_VL_CUSTO_REPOSICAO, because the _COMPRA in the method name is not part of
    ''' the control name.
    ''' </summary>
    Private Sub OBS_ITEM_VL_CUSTO_REPOSICAO_COMPRA_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_CUSTO_REPOSICAO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_AL_ICMS_ANTIGA_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_AL_ICMS_ANTIGA.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' Bound to OBS_ITEM_VALOR_FRETE_FOB, which spells VALOR where the method name and the
    ''' neighbouring controls use VL.
    ''' </summary>
    Private Sub OBS_ITEM_VL_FRETE_FOB_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VALOR_FRETE_FOB.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_NR_QUANTIDADE.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_TOTAL.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_AL_ICMS_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_AL_ICMS.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_AL_ICMS_SUBST.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_AL_IPI_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_AL_IPI.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_AL_MARGEM_SUBST_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_AL_MARGEM_SUBST.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_BASE_ICMS.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_BASE_IPI.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_ICMS_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_ICMS.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_ICMS_DESONERADO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_ICMS_DESONERADO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_ICMS_SUBST.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_IPI_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_IPI.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_ULTIMA_COMPRA_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_ULTIMA_COMPRA.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_AL_ICMS_DENTRO_UF_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_AL_ICMS_DENTRO_UF.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' The method name repeats OBS_ITEM_, but the bound control is
    ''' OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA.
    ''' </summary>
    Private Sub OBS_ITEM_OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_CUSTO_MEDIO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_CUSTO_MEDIO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_CUSTO_FINAL_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_CUSTO_FINAL.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_NR_PESO_BRUTO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_NR_PESO_BRUTO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_NR_PESO_LIQUIDO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_NR_PESO_LIQUIDO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_CUSTO_FINAL_MEDIO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_CUSTO_FINAL_MEDIO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_NR_MARGEM_ST_CNAE_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_NR_MARGEM_ST_CNAE.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_FRETEAP_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_FRETEAP.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_NR_INDICE_CALCULO_QUANTIDADE_PESO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_NR_INDICE_CALCULO_QUANTIDADE_PESO.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_CUSTO_FINAL_APONTADO_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_CUSTO_FINAL_APONTADO.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' The four FCP handlers exist for both OBS_ITEM_ controls, which pass 10, and OBS_NF_
    ''' controls, which pass 8. The same suffix therefore reaches Set_Regra with a different integer
    ''' depending on the prefix.
    ''' </summary>
    Private Sub OBS_ITEM_AL_FCP_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_AL_FCP.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_AL_FCP_ST_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_AL_FCP_ST.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub OBS_ITEM_VL_FCP_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_FCP.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' This is the last OBS_ITEM_ handler: the forty-one handlers from OBS_ITEM_VL_FRETE to here
    ''' all pass 10.
    ''' </summary>
    Private Sub OBS_ITEM_VL_FCP_ST_Click(sender As Object, e As EventArgs) Handles OBS_ITEM_VL_FCP_ST.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' The region returns to OBS_NF_ controls, which pass 8 like the four OBS_NF_ handlers at its
    ''' top. The NF handlers sit in two blocks with the item handlers between them, so position in
    ''' the file does not follow the integer.
    ''' </summary>
    Private Sub OBS_NF_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles OBS_NF_NR_QUANTIDADE.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_TOTAL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_AL_ICMS_Click(sender As Object, e As EventArgs) Handles OBS_NF_AL_ICMS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OBS_NF_AL_ICMS_SUBST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_AL_IPI_Click(sender As Object, e As EventArgs) Handles OBS_NF_AL_IPI.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The AL_ICMS, AL_ICMS_SUBST, AL_IPI, VL_BASE and VL_ICMS/VL_IPI fields exist in both OBS_NF_
    ''' and OBS_ITEM_ forms, and only the prefix decides between 8 and 10.
    ''' </summary>
    Private Sub OBS_NF_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_BASE_ICMS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_BASE_IPI.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_ICMS_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_ICMS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_ICMS_SUBST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_IPI_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_IPI.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_AL_FCP_Click(sender As Object, e As EventArgs) Handles OBS_NF_AL_FCP.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_AL_FCP_ST_Click(sender As Object, e As EventArgs) Handles OBS_NF_AL_FCP_ST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_FCP_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_FCP.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_FCP_ST_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_FCP_ST.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' This is the last handler in the file, and it and the other nineteen OBS_NF_ handlers all
    ''' pass 8. A control added to either OBS set needs its prefix matched to the right integer, 8
    ''' for OBS_NF_ and 10 for OBS_ITEM_, because these handlers do not check that pairing.
    ''' </summary>
    Private Sub OBS_NF_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_OUTRAS.Click
        Set_Regra(sender, 8)
    End Sub

#End Region

End Class
