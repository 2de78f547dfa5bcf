' Sends clicks from many form controls to Set_Regra, passing the clicked control and a fixed
' integer chosen by the control's name prefix: 27 for FAT_OBS_IMPOSTOS_SERVICOS, 15 for
' FICHA_TECNICA, 6 for GNRE, 10 for IMPOSTOS and 8 for MARKUP. Each handler holds no state or
' logic of its own, so whatever a click does is decided by Set_Regra from those two arguments. The
' Handles clauses do the wiring, and VB requires the named controls to be declared WithEvents in
' this class. Because of that, a handler's name need not match the control it serves.
Partial Public Class frm_Regra
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Every handler in this first block passes 27. The number follows the prefix, not the field.
	''' For example, the FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO control here reaches Set_Regra with
	''' 27, while IMPOSTOS_VL_ISS_RETIDO further down reaches it with 10, even though both end in
	''' VL_ISS_RETIDO. A new control with this prefix should get a handler that passes 27, or
	''' Set_Regra will treat it as belonging to another group.
	''' </summary>
	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO.Click
		' sender goes on unchanged as Object, so Set_Regra receives the clicked control itself.
		' The EventArgs e is not forwarded, so anything a click carries in e never reaches
		' Set_Regra. The control and the number are all Set_Regra has to tell one click from
		' another.
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_AL_IRRF_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_AL_IRRF.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_AL_INSS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_AL_INSS.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_AL_CSLL_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_AL_CSLL.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_NR_PERCENTUAL_RED_ISS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_NR_PERCENTUAL_RED_ISS.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_RETIDO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_RETIDO.Click
		Set_Regra(sender, 27)
	End Sub

	''' <summary>
	''' The retained-tax controls (ISS, INSS, CSLL, PIS, COFINS and IRRF retidos) appear in both
	''' this group and the IMPOSTOS group. Each copy is a separate control with its own handler, so
	''' changing the number passed here affects only the FAT_OBS_IMPOSTOS_SERVICOS copy.
	''' </summary>
	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_RETIDO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_RETIDO.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_RETIDO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_RETIDO.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_RETIDO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_RETIDO.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_RETIDO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_RETIDO.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_PIS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_PIS.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_COFINS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_COFINS.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_IRRF_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_IRRF.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_CSLL_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_CSLL.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_INSS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_INSS.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_TRANSPORTE_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_TRANSPORTE.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ALIMENTACAO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ALIMENTACAO.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_SUBCONTRATADO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_SUBCONTRATADO.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_PRODUTOS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_PRODUTOS.Click
		Set_Regra(sender, 27)
	End Sub

	''' <summary>
	''' The DIA, MES and ANO controls share group 27 with the amount and rate fields. Nothing in
	''' these handlers separates date parts from values, so any different treatment has to come from
	''' Set_Regra inspecting the control it is given.
	''' </summary>
	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_DIA_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_DIA.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_MES_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_MES.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_ANO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_ANO.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_RATEADO.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_ITEM.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ASSISTENCIAMEDICA_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ASSISTENCIAMEDICA.Click
		Set_Regra(sender, 27)
	End Sub

	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_MATERIAIS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_MATERIAIS.Click
		Set_Regra(sender, 27)
	End Sub

	''' <summary>
	''' This is the last handler that passes 27. The FICHA_TECNICA block that follows switches to
	''' 15.
	''' </summary>
	Private Sub FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE.Click
		Set_Regra(sender, 27)
	End Sub


	''' <summary>
	''' FICHA_TECNICA controls all pass 15. As in every group, the handler forwards the same sender
	''' and differs only in this constant. Moving a control to another group means changing just
	''' this literal.
	''' </summary>
	Private Sub FICHA_TECNICA_NR_QUANTIDADE_TABELA_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_QUANTIDADE_TABELA.Click
		Set_Regra(sender, 15)
	End Sub


	Private Sub FICHA_TECNICA_NR_ALTURA_ITEM_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_ALTURA_ITEM.Click
		Set_Regra(sender, 15)
	End Sub

	Private Sub FICHA_TECNICA_NR_LARGURA_ITEM_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_LARGURA_ITEM.Click
		Set_Regra(sender, 15)
	End Sub

	''' <summary>
	''' From here to the end of the FICHA_TECNICA block, handler names leave out the NR_ that the
	''' control names contain. For example, FICHA_TECNICA_LARGURA_PRODUTO_Click handles
	''' FICHA_TECNICA_NR_LARGURA_PRODUTO. The Handles clause, not the method name, decides which
	''' control fires it, so search by the control name when tracing a click. Renaming the control
	''' also means editing the Handles clause, or the project will not compile.
	''' </summary>
	Private Sub FICHA_TECNICA_LARGURA_PRODUTO_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_LARGURA_PRODUTO.Click
		Set_Regra(sender, 15)
	End Sub

	Private Sub FICHA_TECNICA_ALTURA_PRODUTO_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_ALTURA_PRODUTO.Click
		Set_Regra(sender, 15)
	End Sub

	Private Sub FICHA_TECNICA_INDICE_PESO_PRODUTO_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_INDICE_PESO_PRODUTO.Click
		Set_Regra(sender, 15)
	End Sub

	Private Sub FICHA_TECNICA_COMPRIMENTO_PRODUTO_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_COMPRIMENTO_PRODUTO.Click
		Set_Regra(sender, 15)
	End Sub

	Private Sub FICHA_TECNICA_DENSIDADE_PRODUTO_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_DENSIDADE_PRODUTO.Click
		Set_Regra(sender, 15)
	End Sub

	Private Sub FICHA_TECNICA_ESPESSURA_PRODUTO_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_ESPESSURA_PRODUTO.Click
		Set_Regra(sender, 15)
	End Sub

	Private Sub FICHA_TECNICA_INDICE_PRODUTO_Click(sender As Object, e As EventArgs) Handles FICHA_TECNICA_NR_INDICE_PRODUTO.Click
		' This is the last handler that passes 15. The GNRE block below uses 6.
		Set_Regra(sender, 15)
	End Sub


	''' <summary>
	''' GNRE controls all pass 6. Many of their suffixes (NR_QUANTIDADE, VL_UNITARIO, AL_ICMS and so
	''' on) repeat in the IMPOSTOS block, which passes 10. Set_Regra therefore sees the same field
	''' name under two different numbers, depending on which control was clicked.
	''' </summary>
	Private Sub GNRE_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles GNRE_NR_QUANTIDADE.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles GNRE_VL_UNITARIO.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles GNRE_VL_TOTAL.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_AL_ICMS_Click(sender As Object, e As EventArgs) Handles GNRE_AL_ICMS.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles GNRE_AL_ICMS_SUBST.Click
		Set_Regra(sender, 6)
	End Sub

	''' <summary>
	''' AL_ICMS_ANTIGA is another GNRE control and also passes 6. Its IMPOSTOS counterpart later in
	''' the class passes 10.
	''' </summary>
	Private Sub GNRE_AL_ICMS_ANTIGA_Click(sender As Object, e As EventArgs) Handles GNRE_AL_ICMS_ANTIGA.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_AL_PIS_Click(sender As Object, e As EventArgs) Handles GNRE_AL_PIS.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_AL_COFINS_Click(sender As Object, e As EventArgs) Handles GNRE_AL_COFINS.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_AL_IPI_Click(sender As Object, e As EventArgs) Handles GNRE_AL_IPI.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_AL_MARGEM_SUBST_Click(sender As Object, e As EventArgs) Handles GNRE_AL_MARGEM_SUBST.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_PR_REDUCAO_Click(sender As Object, e As EventArgs) Handles GNRE_PR_REDUCAO.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_PR_REDUCAO_ST_Click(sender As Object, e As EventArgs) Handles GNRE_PR_REDUCAO_ST.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles GNRE_VL_BASE_ICMS.Click
		' The blank line before End Sub has no effect. This handler behaves exactly like its
		' neighbours.
		Set_Regra(sender, 6)

	End Sub

	Private Sub GNRE_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles GNRE_VL_BASE_ICMS_SUBST.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles GNRE_VL_BASE_IPI.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_ICMS_Click(sender As Object, e As EventArgs) Handles GNRE_VL_ICMS.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles GNRE_VL_ICMS_SUBST.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_IPI_Click(sender As Object, e As EventArgs) Handles GNRE_VL_IPI.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_FRETE_Click(sender As Object, e As EventArgs) Handles GNRE_VL_FRETE.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_FRETEAP_Click(sender As Object, e As EventArgs) Handles GNRE_VL_FRETEAP.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_FRETE_FOB_Click(sender As Object, e As EventArgs) Handles GNRE_VL_FRETE_FOB.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles GNRE_VL_SEGURO.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles GNRE_VL_OUTRAS.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles GNRE_VL_DESCONTO_RATEADO.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles GNRE_VL_DESCONTO_ITEM.Click
		Set_Regra(sender, 6)
	End Sub


	Private Sub GNRE_VL_PIS_Click(sender As Object, e As EventArgs) Handles GNRE_VL_PIS.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_COFINS_Click(sender As Object, e As EventArgs) Handles GNRE_VL_COFINS.Click
		Set_Regra(sender, 6)
	End Sub


	Private Sub GNRE_VL_BASE_II_Click(sender As Object, e As EventArgs) Handles GNRE_VL_BASE_II.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_OUTRAS_ADICAO_Click(sender As Object, e As EventArgs) Handles GNRE_VL_OUTRAS_ADICAO.Click
		Set_Regra(sender, 6)
	End Sub


	Private Sub GNRE_VL_ADUANEIRO_Click(sender As Object, e As EventArgs) Handles GNRE_VL_ADUANEIRO.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_IOF_Click(sender As Object, e As EventArgs) Handles GNRE_VL_IOF.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_VL_VALOR_PAUTA_Click(sender As Object, e As EventArgs) Handles GNRE_VL_VALOR_PAUTA.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_PR_II_Click(sender As Object, e As EventArgs) Handles GNRE_PR_II.Click
		Set_Regra(sender, 6)
	End Sub

	''' <summary>
	''' The DACON entrada and saida rates for PIS and COFINS are four separate controls. All four
	''' pass the same 6, so any entry/exit distinction has to come from the control itself inside
	''' Set_Regra.
	''' </summary>
	Private Sub GNRE_AL_PIS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles GNRE_AL_PIS_DACON_ENTRADA.Click
		Set_Regra(sender, 6)
	End Sub


	Private Sub GNRE_AL_COFINS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles GNRE_AL_COFINS_DACON_ENTRADA.Click
		Set_Regra(sender, 6)
	End Sub

	Private Sub GNRE_AL_PIS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles GNRE_AL_PIS_DACON_SAIDA.Click
		Set_Regra(sender, 6)
	End Sub


	Private Sub GNRE_AL_COFINS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles GNRE_AL_COFINS_DACON_SAIDA.Click
		Set_Regra(sender, 6)
	End Sub

	''' <summary>
	''' This is the last handler that passes 6. The IMPOSTOS block that follows passes 10.
	''' </summary>
	Private Sub GNRE_VL_II_Click(sender As Object, e As EventArgs) Handles GNRE_VL_II.Click
		Set_Regra(sender, 6)
	End Sub

	''' <summary>
	''' IMPOSTOS controls pass 10. This block repeats most GNRE fields and adds the retained-tax
	''' values, the ICMS destination and sender shares, and the margin by CNAE. For example, a click
	''' on IMPOSTOS_VL_ICMS calls Set_Regra(control, 10), while a click on GNRE_VL_ICMS calls
	''' Set_Regra(control, 6).
	''' </summary>
	Private Sub IMPOSTOS_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_NR_QUANTIDADE.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_UNITARIO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_TOTAL.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_ICMS_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_ICMS.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_ICMS_SUBST.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_PIS_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_PIS.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_COFINS_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_COFINS.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_IPI_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_IPI.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_MARGEM_SUBST_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_MARGEM_SUBST.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_PR_REDUCAO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_PR_REDUCAO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_BASE_ICMS.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_BASE_ICMS_SUBST.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_BASE_IPI.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_ICMS_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_ICMS.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_ICMS_SUBST.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_IPI_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_IPI.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_FRETE_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_FRETE.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_FRETEAP_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_FRETEAP.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_SEGURO.Click
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' The handler is named IMPOSTOS_VL_IMPOSTOS_Click, but its Handles clause binds it to
	''' IMPOSTOS_VL_OUTRAS.Click. Clicks on the OUTRAS control arrive here, and no control named
	''' IMPOSTOS_VL_IMPOSTOS is involved.
	''' </summary>
	Private Sub IMPOSTOS_VL_IMPOSTOS_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_OUTRAS.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_DESCONTO_RATEADO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_DESCONTO_ITEM.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_PIS_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_PIS.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_COFINS_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_COFINS.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_BASE_II_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_BASE_II.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_OUTRAS_ADICAO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_OUTRAS_ADICAO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_ADUANEIRO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_ADUANEIRO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_IOF_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_IOF.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_II_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_II.Click
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' The handler is named AL_ICMS_DENTRO, but it handles IMPOSTOS_AL_ICMS_ESTADO_CLIENTE.Click.
	''' Look for this method under its own name, not the control's.
	''' </summary>
	Private Sub IMPOSTOS_AL_ICMS_DENTRO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_ICMS_ESTADO_CLIENTE.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_PR_ICMS_DESTINO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_PR_ICMS_DESTINO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_PR_ICMS_REMETENTE_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_PR_ICMS_REMETENTE.Click
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' The retained PIS, COFINS, ISS, INSS, IRRF, CSLL and ICMS-ST values all pass 10. Their
	''' FAT_OBS_IMPOSTOS_SERVICOS counterparts pass 27, so the two copies are routed to Set_Regra
	''' under different numbers.
	''' </summary>
	Private Sub IMPOSTOS_VL_PIS_RETIDO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_PIS_RETIDO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_COFINS_RETIDO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_COFINS_RETIDO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_ISS_RETIDO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_ISS_RETIDO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_INSS_RETIDO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_INSS_RETIDO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_IRRF_RETIDO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_IRRF_RETIDO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_CSLL_RETIDO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_CSLL_RETIDO.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_ICMS_SUBST_RETIDO_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_ICMS_SUBST_RETIDO.Click
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' This handler and the four after it (desconto, juros, multa, outros acréscimos and outras
	''' deduções of baixa de títulos) have no Handles clause. A click reaches them only if they are
	''' attached with AddHandler. If they are attached, they pass 10 like the rest of the IMPOSTOS
	''' group.
	''' </summary>
	Private Sub IMPOSTOS_DESCONTO_BAIXA_TITULOS_Click(sender As Object, e As EventArgs)
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_JUROS_BAIXA_TITULOS_Click(sender As Object, e As EventArgs)
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_MULTA_BAIXA_TITULOS_Click(sender As Object, e As EventArgs)
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_OUTROS_ACRESCIMOS_BAIXA_TITULOS_Click(sender As Object, e As EventArgs)
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' This is the last handler without a Handles clause. From the next handler on, binding is
	''' declared by Handles again.
	''' </summary>
	Private Sub IMPOSTOS_OUTRAS_DEDUCOES_BAIXA_TITULOS_Click(sender As Object, e As EventArgs)
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' VL_VALOR_PAUTA, AL_ICMS_ANTIGA, VL_FRETE_FOB and the DACON rates also exist in GNRE. Here
	''' they pass 10 instead of 6.
	''' </summary>
	Private Sub IMPOSTOS_VL_VALOR_PAUTA_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_VALOR_PAUTA.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_ICMS_ANTIGA_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_ICMS_ANTIGA.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_VL_FRETE_FOB_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_VL_FRETE_FOB.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_PIS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_PIS_DACON_ENTRADA.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_COFINS_DACON_ENTRADA_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_COFINS_DACON_ENTRADA.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_PIS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_PIS_DACON_SAIDA.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_AL_COFINS_DACON_SAIDA_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_AL_COFINS_DACON_SAIDA.Click
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' NR_MARGEM_ST_CNAE has no GNRE counterpart in this class and passes 10 like its group.
	''' </summary>
	Private Sub IMPOSTOS_NR_MARGEM_ST_CNAE_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_NR_MARGEM_ST_CNAE.Click
		Set_Regra(sender, 10)
	End Sub

	Private Sub IMPOSTOS_PR_II_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_PR_II.Click
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' This is the last handler that passes 10. The MARKUP block closes the class with 8.
	''' </summary>
	Private Sub IMPOSTOS_PR_REDUCAO_ST_Click(sender As Object, e As EventArgs) Handles IMPOSTOS_PR_REDUCAO_ST.Click
		Set_Regra(sender, 10)
	End Sub

	''' <summary>
	''' MARKUP controls pass 8. This is the smallest group, covering totals, ICMS and ICMS-ST, the
	''' ST guide, FRETEAP and the estimated-profit fields. Like the other groups, it adds nothing
	''' beyond the sender and its constant.
	''' </summary>
	Private Sub MARKUP_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_TOTAL.Click
		Set_Regra(sender, 8)
	End Sub

	Private Sub MARKUP_VL_ICMS_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_ICMS.Click
		Set_Regra(sender, 8)

	End Sub

	Private Sub MARKUP_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_ICMS_SUBST.Click
		Set_Regra(sender, 8)
	End Sub

	Private Sub MARKUP_VL_ST_GUIA_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_ST_GUIA.Click
		Set_Regra(sender, 8)
	End Sub

	Private Sub MARKUP_VL_FRETEAP_Click(sender As Object, e As EventArgs) Handles MARKUP_VL_FRETEAP.Click
		Set_Regra(sender, 8)
	End Sub

	''' <summary>
	''' NR_LUCRO_ESTIMADO and its SUBGRUPO variant are distinct controls. Both send 8, so only the
	''' sender tells them apart inside Set_Regra.
	''' </summary>
	Private Sub MARKUP_NR_LUCRO_ESTIMADO_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_LUCRO_ESTIMADO.Click
		Set_Regra(sender, 8)
	End Sub

	''' <summary>
	''' This is the final handler in the class. A control added to any of the five groups needs its
	''' own handler with a Handles clause and that group's number, because nothing else here wires
	''' clicks to Set_Regra.
	''' </summary>
	Private Sub MARKUP_NR_LUCRO_ESTIMADO_SUBGRUPO_Click(sender As Object, e As EventArgs) Handles MARKUP_NR_LUCRO_ESTIMADO_SUBGRUPO.Click
		Set_Regra(sender, 8)
	End Sub

End Class
