' Handles Click events from the rule screen's field controls, grouped by region. Each handler
' forwards the clicked control and a fixed number to Set_Regra, and does nothing else. Within a
' region every handler passes the same number: 8 for OBS NF and OUTRAS, 9 for OBS OSP and OBS OSS,
' 10 for RECEITAS, 15 for RESSARCIMENTO and 11 for SIMULADOR. No handler keeps state, so the order
' of clicks matters only to Set_Regra. A new control in a region needs its own handler with a
' Handles clause and that region's number.
Partial Public Class frm_Regra

#Region "OBS NF"
    ''' <summary>
    ''' Every OBS NF handler passes sender, the control itself, rather than a name. Set_Regra
    ''' therefore learns which field was chosen only from that object.
    ''' </summary>
    Private Sub OBS_NF_AL_FUNRURAL_Click(sender As Object, e As EventArgs) Handles OBS_NF_AL_FUNRURAL.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The Handles clause binds this method to the control's Click event. Renaming the control
    ''' means updating the clause, or the click stops reaching Set_Regra.
    ''' </summary>
    Private Sub OBS_NF_AL_ICMS_DENTRO_UF_Click(sender As Object, e As EventArgs) Handles OBS_NF_AL_ICMS_DENTRO_UF.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_ANO_Click(sender As Object, e As EventArgs) Handles OBS_NF_ANO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_DIA_Click(sender As Object, e As EventArgs) Handles OBS_NF_DIA.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The date parts DIA, MES and ANO, and DT_EMISSAO, each have their own control and handler,
    ''' even though all of them pass the same 8.
    ''' </summary>
    Private Sub OBS_NF_DT_EMISSAO_Click(sender As Object, e As EventArgs) Handles OBS_NF_DT_EMISSAO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_MES_Click(sender As Object, e As EventArgs) Handles OBS_NF_MES.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA_Click(sender As Object, e As EventArgs) Handles OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_PR_COTA_CAPITAL_FUNRURAL_Click(sender As Object, e As EventArgs) Handles OBS_NF_PR_COTA_CAPITAL_FUNRURAL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_BASE_ICMS_ST_GNRE_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_BASE_ICMS_ST_GNRE.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_COFINS_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_COFINS.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The retained variant and VL_COFINS both pass 8, so they are told apart only by sender. The
    ''' same holds for the CSLL, IRRF and PIS pairs.
    ''' </summary>
    Private Sub OBS_NF_VL_COFINS_RETIDO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_COFINS_RETIDO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_CSLL_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_CSLL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_CSLL_RETIDO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_CSLL_RETIDO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_CUSTO_FINAL_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_CUSTO_FINAL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_CUSTO_FINAL_MEDIO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_CUSTO_FINAL_MEDIO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_CUSTO_MEDIO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_CUSTO_MEDIO.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The GNRE value and base fields are separate controls but follow the same single call.
    ''' </summary>
    Private Sub OBS_NF_VL_ICMS_ST_GNRE_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_ICMS_ST_GNRE.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_IRRF_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_IRRF.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_IRRF_RETIDO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_IRRF_RETIDO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_PIS_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_PIS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_PIS_RETIDO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_PIS_RETIDO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_ST_GUIA_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_ST_GUIA.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The ICMS ST retained credit base and credit total differ only in the control passed.
    ''' </summary>
    Private Sub OBS_NF_VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_TOTAL_CREDITO_ICMS_ST_RETIDO_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_TOTAL_CREDITO_ICMS_ST_RETIDO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OBS_NF_VL_ULTIMA_COMPRA_Click(sender As Object, e As EventArgs) Handles OBS_NF_VL_ULTIMA_COMPRA.Click
        Set_Regra(sender, 8)
    End Sub
#End Region

#Region "OBS OSP"
    ''' <summary>
    ''' The OBS OSP handlers pass 9, the same number the OBS OSS region uses. The two regions have
    ''' matching suffixes, so each OSP control has an OSS counterpart.
    ''' </summary>
    Private Sub OBS_OSP_ANO_Click(sender As Object, e As EventArgs) Handles OBS_OSP_ANO.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSP_DIA_Click(sender As Object, e As EventArgs) Handles OBS_OSP_DIA.Click
        Set_Regra(sender, 9)
    End Sub
    ''' <summary>
    ''' DOT and FOGO are kept as they stand. Each has its own control, and both go through the same
    ''' call.
    ''' </summary>
    Private Sub OBS_OSP_DS_IDENTIFICACAO_DOT_Click(sender As Object, e As EventArgs) Handles OBS_OSP_DS_IDENTIFICACAO_DOT.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSP_DS_IDENTIFICACAO_FOGO_Click(sender As Object, e As EventArgs) Handles OBS_OSP_DS_IDENTIFICACAO_FOGO.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSP_DS_MARCA_Click(sender As Object, e As EventArgs) Handles OBS_OSP_DS_MARCA.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSP_DS_MATRICULA_Click(sender As Object, e As EventArgs) Handles OBS_OSP_DS_MATRICULA.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSP_DS_MODELO_Click(sender As Object, e As EventArgs) Handles OBS_OSP_DS_MODELO.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSP_MES_Click(sender As Object, e As EventArgs) Handles OBS_OSP_MES.Click
        Set_Regra(sender, 9)
    End Sub
    ''' <summary>
    ''' Quantity, unit value and total are separate controls. Any relation between them is left to
    ''' Set_Regra, since these handlers compute nothing.
    ''' </summary>
    Private Sub OBS_OSP_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles OBS_OSP_NR_QUANTIDADE.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSP_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles OBS_OSP_VL_TOTAL.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSP_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles OBS_OSP_VL_UNITARIO.Click
        Set_Regra(sender, 9)
    End Sub
#End Region

#Region "OBS OSS"
    ''' <summary>
    ''' The OBS OSS handlers mirror OBS OSP one for one and pass the same 9. Changing the number in
    ''' one region leaves the other unchanged.
    ''' </summary>
    Private Sub OBS_OSS_ANO_Click(sender As Object, e As EventArgs) Handles OBS_OSS_ANO.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSS_DIA_Click(sender As Object, e As EventArgs) Handles OBS_OSS_DIA.Click
        Set_Regra(sender, 9)
    End Sub
    ''' <summary>
    ''' As in OBS OSP, DOT and FOGO are forwarded unchanged.
    ''' </summary>
    Private Sub OBS_OSS_DS_IDENTIFICACAO_DOT_Click(sender As Object, e As EventArgs) Handles OBS_OSS_DS_IDENTIFICACAO_DOT.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSS_DS_IDENTIFICACAO_FOGO_Click(sender As Object, e As EventArgs) Handles OBS_OSS_DS_IDENTIFICACAO_FOGO.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSS_DS_MARCA_Click(sender As Object, e As EventArgs) Handles OBS_OSS_DS_MARCA.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSS_DS_MATRICULA_Click(sender As Object, e As EventArgs) Handles OBS_OSS_DS_MATRICULA.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSS_DS_MODELO_Click(sender As Object, e As EventArgs) Handles OBS_OSS_DS_MODELO.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSS_MES_Click(sender As Object, e As EventArgs) Handles OBS_OSS_MES.Click
        Set_Regra(sender, 9)
    End Sub
    ''' <summary>
    ''' These handlers forward quantity and values without reading them.
    ''' </summary>
    Private Sub OBS_OSS_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles OBS_OSS_NR_QUANTIDADE.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSS_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles OBS_OSS_VL_TOTAL.Click
        Set_Regra(sender, 9)
    End Sub
    Private Sub OBS_OSS_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles OBS_OSS_VL_UNITARIO.Click
        Set_Regra(sender, 9)
    End Sub
#End Region

#Region "OUTRAS"
    ''' <summary>
    ''' The OUTRAS handlers pass 8, the same number as OBS NF, even though they form a separate
    ''' region of controls. Changing one region's number does not change the other's.
    ''' </summary>
    Private Sub OUTRAS_AL_COFINS_Click(sender As Object, e As EventArgs) Handles OUTRAS_AL_COFINS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_AL_ICMS_Click(sender As Object, e As EventArgs) Handles OUTRAS_AL_ICMS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OUTRAS_AL_ICMS_SUBST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_AL_IPI_Click(sender As Object, e As EventArgs) Handles OUTRAS_AL_IPI.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' The substitution margin, rate and base are three controls, each forwarded on its own.
    ''' </summary>
    Private Sub OUTRAS_AL_MARGEM_SUBST_Click(sender As Object, e As EventArgs) Handles OUTRAS_AL_MARGEM_SUBST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_AL_PIS_Click(sender As Object, e As EventArgs) Handles OUTRAS_AL_PIS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_ANO_Click(sender As Object, e As EventArgs) Handles OUTRAS_ANO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_DIA_Click(sender As Object, e As EventArgs) Handles OUTRAS_DIA.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_MES_Click(sender As Object, e As EventArgs) Handles OUTRAS_MES.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles OUTRAS_NR_QUANTIDADE.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_PR_REDUCAO_Click(sender As Object, e As EventArgs) Handles OUTRAS_PR_REDUCAO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_BASE_ICMS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_BASE_IPI.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_COFINS_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_COFINS.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' Item discount and prorated discount have separate handlers, so Set_Regra can tell them apart
    ''' through sender.
    ''' </summary>
    Private Sub OUTRAS_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_DESCONTO_ITEM.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_DESCONTO_RATEADO.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_FRETE_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_FRETE.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' VL_FRETEAP is a separate control from VL_FRETE. Both pass 8, so only sender distinguishes
    ''' them.
    ''' </summary>
    Private Sub OUTRAS_VL_FRETEAP_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_FRETEAP.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_ICMS_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_ICMS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_ICMS_SUBST.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_IPI_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_IPI.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_OUTRAS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_PIS_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_PIS.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_SEGURO.Click
        Set_Regra(sender, 8)
    End Sub
    ''' <summary>
    ''' VL_TOTAL and VL_UNITARIO end the OUTRAS region and keep its number like the rest.
    ''' </summary>
    Private Sub OUTRAS_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_TOTAL.Click
        Set_Regra(sender, 8)
    End Sub
    Private Sub OUTRAS_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles OUTRAS_VL_UNITARIO.Click
        Set_Regra(sender, 8)
    End Sub
#End Region

#Region "RECEITAS"
    ''' <summary>
    ''' The RECEITAS handlers pass 10. This region has no rate or date controls, only values.
    ''' </summary>
    Private Sub RECEITAS_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_DESCONTO_ITEM.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub RECEITAS_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_DESCONTO_RATEADO.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' Accessory expenses have no OUTRAS counterpart in this file. The rest of the region mirrors
    ''' OUTRAS value names under a different number.
    ''' </summary>
    Private Sub RECEITAS_VL_DESPESAS_ACESSORIAS_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_DESPESAS_ACESSORIAS.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub RECEITAS_VL_FRETE_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_FRETE.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub RECEITAS_VL_ICMS_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_ICMS.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub RECEITAS_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_ICMS_SUBST.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub RECEITAS_VL_IPI_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_IPI.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub RECEITAS_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_OUTRAS.Click
        Set_Regra(sender, 10)
    End Sub
    Private Sub RECEITAS_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_SEGURO.Click
        Set_Regra(sender, 10)
    End Sub
    ''' <summary>
    ''' The total closes the RECEITAS region with the same 10.
    ''' </summary>
    Private Sub RECEITAS_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles RECEITAS_VL_TOTAL.Click
        Set_Regra(sender, 10)
    End Sub
#End Region

#Region "RESSARCIMENTO"
    ''' <summary>
    ''' The RESSARCIMENTO handlers pass 15. They include the two state fields DS_UF_CLIENTE and
    ''' DS_UF_EMISSOR alongside the rates and values.
    ''' </summary>
    Private Sub RESSARCIMENTO_AL_ICMS_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_AL_ICMS.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub RESSARCIMENTO_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_AL_ICMS_SUBST.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub RESSARCIMENTO_AL_MARGEM_SUBST_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_AL_MARGEM_SUBST.Click
        Set_Regra(sender, 15)
    End Sub
    ''' <summary>
    ''' CD_TRIBUTACAO is the only code field among these handlers. It is forwarded the same way as
    ''' the values.
    ''' </summary>
    Private Sub RESSARCIMENTO_CD_TRIBUTACAO_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_CD_TRIBUTACAO.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub RESSARCIMENTO_DS_UF_CLIENTE_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_DS_UF_CLIENTE.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub RESSARCIMENTO_DS_UF_EMISSOR_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_DS_UF_EMISSOR.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub RESSARCIMENTO_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_VL_ICMS_SUBST.Click
        Set_Regra(sender, 15)
    End Sub
    ''' <summary>
    ''' VL_ICMS_ULT_CMP keeps its name as it stands, and it passes 15 like its neighbours.
    ''' </summary>
    Private Sub RESSARCIMENTO_VL_ICMS_ULT_CMP_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_VL_ICMS_ULT_CMP.Click
        Set_Regra(sender, 15)
    End Sub
    Private Sub RESSARCIMENTO_VL_ST_GUIA_Click(sender As Object, e As EventArgs) Handles RESSARCIMENTO_VL_ST_GUIA.Click
        Set_Regra(sender, 15)
    End Sub
#End Region

#Region "SIMULADOR"
    ''' <summary>
    ''' The SIMULADOR handlers pass 11. Their controls use mixed-case Pr_ and Vl_ names, unlike the
    ''' upper-case names of the other regions, so a Handles clause must match that spelling exactly.
    ''' </summary>
    Private Sub SIMULADOR_Pr_Cofins_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Cofins.Click
        Set_Regra(sender, 11)
    End Sub
    ''' <summary>
    ''' Each tax has both a plain and a _Credito control for COFINS, ICMS and PIS, and each of them
    ''' is forwarded separately.
    ''' </summary>
    Private Sub SIMULADOR_Pr_Cofins_Credito_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Cofins_Credito.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_Comissao_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Comissao.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_Custo_Financeiro_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Custo_Financeiro.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_Frete_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Frete.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_ICMS_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_ICMS.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_ICMS_Credito_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_ICMS_Credito.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_ICMS_ST_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_ICMS_ST.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_IPI_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_IPI.Click
        Set_Regra(sender, 11)
    End Sub
    ''' <summary>
    ''' The profit margin and the minimum margin are two controls with the same call.
    ''' </summary>
    Private Sub SIMULADOR_Pr_Margem_Lucro_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Margem_Lucro.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_Margem_Lucro_Minimo_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Margem_Lucro_Minimo.Click
        Set_Regra(sender, 11)
    End Sub
    ''' <summary>
    ''' The ST margin and the ST reduction sit next to their non-ST counterparts, and all of them
    ''' pass 11.
    ''' </summary>
    Private Sub SIMULADOR_Pr_Margem_ST_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Margem_ST.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_Outros_Creditos_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Outros_Creditos.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_Outros_Valores_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Outros_Valores.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_PIS_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_PIS.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_PIS_Credito_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_PIS_Credito.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_Reducao_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Reducao.Click
        Set_Regra(sender, 11)
    End Sub
    Private Sub SIMULADOR_Pr_Reducao_ST_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Pr_Reducao_ST.Click
        Set_Regra(sender, 11)
    End Sub
    ''' <summary>
    ''' Vl_Custo_Calculo is the only Vl_ control in SIMULADOR. It still passes 11 like the Pr_ ones.
    ''' </summary>
    Private Sub SIMULADOR_Vl_Custo_Calculo_Click(sender As Object, e As EventArgs) Handles SIMULADOR_Vl_Custo_Calculo.Click
        Set_Regra(sender, 11)
    End Sub
#End Region

End Class
