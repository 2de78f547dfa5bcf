' Sends clicks from many of the form's controls to the class's Set_Regra routine, passing the
' clicked control itself and a fixed integer code. The code is set per block of controls: 16 for
' the CONTABILIZACAO_VL_ fields and the baixa handlers, 21 for CONTABILIZACAO_ITEM_ fields, and 19
' for the two NF-level fields. Codes 31, 33, 28 and 40 go with the production-order,
' requisition-item, requisition-service and transport blocks, 5 with FAT_ fields, and 27 with
' FAT_OBS_IMPOSTOS_SERVICOS_ fields. The handlers hold no state and do not branch, so all
' behaviour after a click happens inside Set_Regra. The Handles clauses alone decide which control
' reaches which code, and calls need no particular order.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Buscas

Partial Public Class frm_Regra
    Inherits Form

    ''' <summary>
    ''' Handlers from here through the CONTABILIZACAO_VL_IMPOSTO_SELETIVO one all pass 16. For
    ''' example, a click on CONTABILIZACAO_VL_FRETE_NF calls Set_Regra with that control and 16, and
    ''' a click on CONTABILIZACAO_VL_IOF does the same with its own control.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_FRETE_NF_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_FRETE_NF.Click
        ' sender is forwarded as received, not replaced by a name or index. Because every handler
        ' in this block sends the same 16, the sender object is the only thing Set_Regra can use
        ' to tell these fields apart.
        Set_Regra(sender, 16)
    End Sub
    ''' <summary>
    ''' The NF, AP and FOB freight handlers are separate methods with identical bodies. Writing them
    ''' as one method with a combined Handles list, as the production-order block below does, would
    ''' give Set_Regra the same arguments.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_FRETE_AP_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_FRETE_AP.Click
        ' Changing this number changes only what Set_Regra receives for the AP freight control.
        ' The NF and FOB freight controls keep sending 16 because each has its own handler.
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' Handles ties this method to the control's Click event, which requires the control field to
    ''' be declared WithEvents in the class. The method name itself plays no part in the wiring.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_FRETE_FOB_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_FRETE_FOB.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' Insurance value at total level, code 16. The item-level counterpart
    ''' CONTABILIZACAO_ITEM_VL_SEGURO sends 21 instead.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_SEGURO.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' The two discount fields, apportioned and per item, both send 16 here. Their item-level
    ''' versions further down send 21.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_DESCONTO_RATEADO.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_DESCONTO_ITENS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_DESCONTO_ITENS.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' Each handler in this file receives EventArgs e but never reads it. The click carries no
    ''' extra data that Set_Regra could use.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_OUTRAS.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' PIS and COFINS at total level send 16. Their service variants just below also send 16, so
    ''' these four controls share one code and differ only by sender.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_PIS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_PIS.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_COFINS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_COFINS.Click
        Set_Regra(sender, 16)
    End Sub
    ''' <summary>
    ''' The service PIS handler sits next to the plain one and sends the same 16 code.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_PIS_SERVICOS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_PIS_SERVICOS.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_COFINS_SERVICOS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_COFINS_SERVICOS.Click
        Set_Regra(sender, 16)
    End Sub


    ''' <summary>
    ''' Import-related fields (II base, II, other addition, customs value, IOF) join the same 16
    ''' group as the ordinary tax fields. Nothing in this file routes them differently.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_BASE_II_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_BASE_II.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_II_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_II.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_OUTRAS_ADICAO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_OUTRAS_ADICAO.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_ADUANEIRO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_ADUANEIRO.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_IOF_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_IOF.Click
        Set_Regra(sender, 16)
    End Sub


    ''' <summary>
    ''' The FCP fields for ICMS and ST use 16. The item-level FCP handlers at the
    ''' CONTABILIZACAO_ITEM_VL_FCP_ lines use 21 for the same kinds of value.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_FCP_ICMS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_FCP_ICMS.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_FCP_ST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_FCP_ST.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' The exempt ICMS and accessory expenses totals continue the 16 block.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_ISENTAS_ICMS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_ISENTAS_ICMS.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_DESPESAS_ACESSORIAS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_DESPESAS_ACESSORIAS.Click
        Set_Regra(sender, 16)
    End Sub


    ''' <summary>
    ''' The six withheld-tax totals (PIS, COFINS, ISS, INSS, CSLL, IRRF) follow one after another,
    ''' all with 16. A new withheld tax at total level would follow the same two-line pattern.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_PIS_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_PIS_RETIDO.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_COFINS_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_COFINS_RETIDO.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_ISS_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_ISS_RETIDO.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_INSS_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_INSS_RETIDO.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_CSLL_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_CSLL_RETIDO.Click
        Set_Regra(sender, 16)
    End Sub
    ''' <summary>
    ''' IRRF withheld is the last of the withheld-tax totals in this run. Its item-level twin, which
    ''' sends 21, is the CONTABILIZACAO_ITEM_VL_IRRF_RETIDO handler.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_IRRF_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_IRRF_RETIDO.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' The services, installment and variation totals are grouped with the tax fields under 16,
    ''' even though they are not taxes.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_SERVICOS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_SERVICOS.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_PARCELA_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_PARCELA.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_VARIACAO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_VARIACAO.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' This handler is the one wired to CONTABILIZACAO_VL_JUROS_BAIXA through its Handles clause. A
    ''' click on that control therefore reaches Set_Regra(control, 16) through this method.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_JUROS_BAIXA_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_JUROS_BAIXA.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' The total item value for products and services sends 16 at total level.
    ''' CONTABILIZACAO_ITEM_VL_PRODUTOS_SERVICOS is a separate control and sends 21.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_TOTAL_ITEM_PRODUTOS_SERVICOS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_TOTAL_ITEM_PRODUTOS_SERVICOS.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_BASE_CBS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_BASE_CBS.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_BASE_IBS_ESTADUAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_BASE_IBS_ESTADUAL.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_BASE_IBS_MUNICIPAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_BASE_IBS_MUNICIPAL.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_BASE_IMPOSTO_SELETIVO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_BASE_IMPOSTO_SELETIVO.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' Tax values follow their bases in the same order: CBS, IBS state, IBS municipal, selective
    ''' tax. Each is its own control with code 16.
    ''' </summary>
    Private Sub CONTABILIZACAO_VL_CBS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_CBS.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_IBS_ESTADUAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_IBS_ESTADUAL.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_IBS_MUNICIPAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_IBS_MUNICIPAL.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZACAO_VL_IMPOSTO_SELETIVO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_IMPOSTO_SELETIVO.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' One method serves ten production-order controls, so the Handles list decides membership. A
    ''' click on CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_FT, for instance, arrives with sender
    ''' set to that control. A control left off this list raises no call to Set_Regra from here.
    ''' </summary>
    Private Sub CONTABILIZACAO_ORDEM_PRODUCAO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ORDEM_PRODUCAO_VL_CUSTO.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_VL_CUSTO_MEDIO.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_APONTADA.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_VL_CUSTO_TOTAL_QUANTIDADE_FT.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_FT.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_VL_TOTAL_CUSTO_CONSUMO.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_VL_UNITARIO_CUSTO_CONSUMO.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_PRODUZIDA.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_SOLICITADA.Click,
                                                                                              CONTABILIZACAO_ORDEM_PRODUCAO_VL_CUSTO_TOTAL_QUANTIDADE_APONTADA.Click


        ' Only this block uses 31 in the file. Quantity and value fields alike get it, so
        ' Set_Regra distinguishes them only through sender.
        Set_Regra(sender, 31)
    End Sub

    ''' <summary>
    ''' The eight requisition-item controls, covering quantities, unit and total values, discount,
    ''' and converted, original and returned amounts, share this handler.
    ''' </summary>
    Private Sub CONTABILIZACAO_REQUISICOES_ITEM_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_REQUISICOES_ITEM_NR_QUANTIDADE_ITEM.Click,
                                                                                               CONTABILIZACAO_REQUISICOES_ITEM_VL_UNITARIO_ITEM.Click,
                                                                                               CONTABILIZACAO_REQUISICOES_ITEM_VL_TOTAL_ITEM.Click,
                                                                                               CONTABILIZACAO_REQUISICOES_ITEM_VL_DESCONTO.Click,
                                                                                               CONTABILIZACAO_REQUISICOES_ITEM_NR_QUANTIDADE_CONVERTIDA.Click,
                                                                                               CONTABILIZACAO_REQUISICOES_ITEM_VL_UNITARIO_CONVERTIDO.Click,
                                                                                               CONTABILIZACAO_REQUISICOES_ITEM_NR_QUANTIDADE_ORIGINAL.Click,
                                                                                               CONTABILIZACAO_REQUISICOES_ITEM_NR_QUANTIDADE_DEVOLVIDA.Click
        ' Code 33 appears only here, separating these item controls from the requisition service
        ' controls that send 28.
        Set_Regra(sender, 33)
    End Sub
    ''' <summary>
    ''' The three service controls have no _ITEM_ in their names and use a different handler and
    ''' code from the item block above. Moving one into the item handler's Handles list would change
    ''' its code from 28 to 33.
    ''' </summary>
    Private Sub CONTABILIZACAO_REQUISICOES_SERVICO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_REQUISICOES_NR_QUANTIDADE_SERVICO.Click,
                                                                                                 CONTABILIZACAO_REQUISICOES_VL_UNITARIO_SERVICO.Click,
                                                                                                 CONTABILIZACAO_REQUISICOES_VL_TOTAL_SERVICO.Click

        ' Only this handler sends 28, so these three are the only controls in the file that reach
        ' Set_Regra with it.
        Set_Regra(sender, 28)
    End Sub
    ''' <summary>
    ''' The sixteen transport-document controls, covering freight, driver commission base, weight,
    ''' fees, totals, ICMS base, rate and value, reduction, toll and insured goods value, all reach
    ''' Set_Regra through this one method.
    ''' </summary>
    Private Sub CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_FRETE.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_BASE_COMISSAO_MOTORISTA.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_NR_PESO.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_DESPACHO.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_DESCONTO.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_OUTROS.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_TOTAL_MERCADORIA.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_TOTAL.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_TOTAL_TRIBUTOS.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_RECEBER.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_BASE_ICMS.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_AL_ICMS.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_ICMS.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_PR_REDUCAO.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_PEDAGIO.Click,
                                                                                                      CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_MERCADORIA_SEGURO.Click
        ' Code 40 covers rates (AL_ICMS) and percentages (PR_REDUCAO) as well as money and weight
        ' fields. The code does not depend on the kind of value.
        Set_Regra(sender, 40)
    End Sub
    ''' <summary>
    ''' Only these two NF-level handlers, FUNRURAL and SENAR, send 19. The like-named item fields at
    ''' the FUNRURAL_ITEM and SENAR_ITEM controls send 21.
    ''' </summary>
    Private Sub CONTABILIZACAO_NF_VL_FUNRURAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_NF_VL_FUNRURAL.Click
        Set_Regra(sender, 19)
    End Sub
    Private Sub CONTABILIZACAO_NF_VL_SENAR_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_NF_VL_SENAR.Click
        Set_Regra(sender, 19)
    End Sub
    ''' <summary>
    ''' Handlers from here through CONTABILIZACAO_ITEM_VL_IMPOSTO_SELETIVO send 21. They form the
    ''' item-level block, and most have a total-level counterpart that sends 16.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_PRODUTOS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_PRODUTOS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_SERVICOS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_SERVICOS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_PRODUTOS_SERVICOS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_PRODUTOS_SERVICOS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_BASE_ICMS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_BASE_IPI.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' Two controls, ICMS and relieved ICMS, share this handler. A click on either one calls
    ''' Set_Regra with that control and 21.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_ICMS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_ICMS.Click, CONTABILIZACAO_ITEM_VL_ICMS_DESONERADO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_ICMS_SUBST.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_IPI_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_IPI.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_FRETE_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_FRETE.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' The control name here is FRETEAP without an underscore, unlike CONTABILIZACAO_VL_FRETE_AP at
    ''' total level. The Handles clause must match the control's exact name.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_FRETEAP_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_FRETEAP.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_FRETE_FOB_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_FRETE_FOB.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_SEGURO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_DESCONTO_RATEADO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_DESCONTO_ITEM.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' Item-level PIS, COFINS, ISS, INSS, IRRF and CSLL send 21. The CSLL and IRRF handlers appear
    ''' in the reverse order of the withheld block further down.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_PIS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_PIS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_COFINS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_COFINS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_ISS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_ISS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_INSS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_INSS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_IRRF_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_IRRF.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_CSLL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_CSLL.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' Item-level II sends 21. At total level CONTABILIZACAO_VL_II sends 16.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_II_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_II.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_FCP_ICMS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_FCP_ICMS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_FCP_ST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_FCP_ST.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_ISENTAS_ICMS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_ISENTAS_ICMS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_DESPESAS_ACESSORIAS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_DESPESAS_ACESSORIAS.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' The item-level withheld taxes follow and, like the rest of this block, all pass 21.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_PIS_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_PIS_RETIDO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_COFINS_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_COFINS_RETIDO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_ISS_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_ISS_RETIDO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_INSS_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_INSS_RETIDO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_IRRF_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_IRRF_RETIDO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_CSLL_RETIDO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_CSLL_RETIDO.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' The handler name lacks the _ITEM suffix that the control
    ''' CONTABILIZACAO_ITEM_VL_FUNRURAL_ITEM has. Only the Handles clause counts, so renaming the
    ''' method does not affect wiring.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_FUNRURAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_FUNRURAL_ITEM.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' SENAR at item level follows the same pattern as FUNRURAL above, using code 21 rather than
    ''' the 19 of the NF-level control.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_SENAR_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_SENAR_ITEM.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' Average cost, other values and quantity send 21 like the tax fields. A quantity click
    ''' reaches Set_Regra exactly as a money field does.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_CUSTO_MEDIO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_CUSTO_MEDIO.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_OUTROS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_OUTROS.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_NR_QUANTIDADE.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' The destination-state base controls have no VL_ in their names, unlike their value controls
    ''' below. All five interstate fields send 21.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_BASE_ICMS_UF_DEST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_BASE_ICMS_UF_DEST.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_BASE_FCP_UF_DEST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_BASE_FCP_UF_DEST.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_FCP_UF_DEST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_FCP_UF_DEST.Click
        Set_Regra(sender, 21)
    End Sub
    Private Sub CONTABILIZACAO_ITEM_VL_ICMS_UF_DEST_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_ICMS_UF_DEST.Click
        Set_Regra(sender, 21)
    End Sub
    ''' <summary>
    ''' The sender-state ICMS value is the last of the interstate item fields. It shares code 21
    ''' with the destination-state ones.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_ICMS_UF_REMET_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_ICMS_UF_REMET.Click
        Set_Regra(sender, 21)
    End Sub

    ''' <summary>
    ''' The item-level CBS, IBS and selective-tax handlers run in the same order as the total-level
    ''' ones. Each sends 21, and its total-level twin sends 16.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_BASE_CBS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_BASE_CBS.Click
        Set_Regra(sender, 21)
    End Sub

    Private Sub CONTABILIZACAO_ITEM_VL_BASE_IBS_ESTADUAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_BASE_IBS_ESTADUAL.Click
        Set_Regra(sender, 21)
    End Sub

    Private Sub CONTABILIZACAO_ITEM_VL_BASE_IBS_MUNICIPAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_BASE_IBS_MUNICIPAL.Click
        Set_Regra(sender, 21)
    End Sub

    Private Sub CONTABILIZACAO_ITEM_VL_BASE_IMPOSTO_SELETIVO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_BASE_IMPOSTO_SELETIVO.Click
        Set_Regra(sender, 21)
    End Sub

    Private Sub CONTABILIZACAO_ITEM_VL_CBS_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_CBS.Click
        Set_Regra(sender, 21)
    End Sub

    Private Sub CONTABILIZACAO_ITEM_VL_IBS_ESTADUAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_IBS_ESTADUAL.Click
        Set_Regra(sender, 21)
    End Sub

    Private Sub CONTABILIZACAO_ITEM_VL_IBS_MUNICIPAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_IBS_MUNICIPAL.Click
        Set_Regra(sender, 21)
    End Sub

    ''' <summary>
    ''' This selective-tax value handler is the last one in the 21 block.
    ''' </summary>
    Private Sub CONTABILIZACAO_ITEM_VL_IMPOSTO_SELETIVO_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_ITEM_VL_IMPOSTO_SELETIVO.Click
        Set_Regra(sender, 21)
    End Sub


    ''' <summary>
    ''' The baixa handlers carry a CONTABILIZAR_ prefix while handling CONTABILIZACAO_ controls.
    ''' They send 16 and so join the same code as the CONTABILIZACAO_VL_ totals above.
    ''' </summary>
    Private Sub CONTABILIZAR_VL_DESCONTO_BAIXA_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_DESCONTO_BAIXA.Click
        Set_Regra(sender, 16)

    End Sub

    Private Sub CONTABILIZAR_VL_JUROS_BAIXA_Click(sender As Object, e As EventArgs)
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' The fine, other additions and other deductions controls each have their own handler, all
    ''' passing 16.
    ''' </summary>
    Private Sub CONTABILIZAR_VL_MULTA_BAIXA_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_MULTA_BAIXA.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZAR_VL_OUTROS_ACRESCIMOS_BAIXA_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_OUTROS_ACRESCIMOS_BAIXA.Click
        Set_Regra(sender, 16)
    End Sub

    Private Sub CONTABILIZAR_VL_OUTRAS_DEDUCOES_BAIXA_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_OUTRAS_DEDUCOES_BAIXA.Click
        Set_Regra(sender, 16)
    End Sub

    ''' <summary>
    ''' The CONTABILIZACAO_VL_TOTAL control sends 16, the same as the parts that make up such a
    ''' total, so nothing here ranks it apart from them.
    ''' </summary>
    Private Sub CONTABILIZAR_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles CONTABILIZACAO_VL_TOTAL.Click
        Set_Regra(sender, 16)
    End Sub


    Private Sub DIFAL_DS_REGRA_BASE_CALCULO_ICMS_UF_DESTINO_Click(sender As Object, e As EventArgs)
        Set_Regra(sender, 6)
    End Sub

    Private Sub DIFAL_DS_REGRA_VALOR_ICMS_UF_DESTINO_Click(sender As Object, e As EventArgs)
        Set_Regra(sender, 6)
    End Sub

    Private Sub DIFAL_DS_REGRA_VALOR_ICMS_UF_REMETENTE_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Handlers from here through FAT_VL_COFINS send 5, covering quantity, unit and total values,
    ''' and the rates, bases and values of ICMS, ST, PIS, COFINS and IPI.
    ''' </summary>
    Private Sub FAT_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles FAT_NR_QUANTIDADE.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles FAT_VL_UNITARIO.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles FAT_VL_TOTAL.Click
        Set_Regra(sender, 5)
    End Sub

    ''' <summary>
    ''' Rate fields (AL_) send the same 5 as the value fields, so Set_Regra cannot tell a rate click
    ''' from a value click by the code alone.
    ''' </summary>
    Private Sub FAT_AL_ICMS_Click(sender As Object, e As EventArgs) Handles FAT_AL_ICMS.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_AL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles FAT_AL_ICMS_SUBST.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_AL_PIS_Click(sender As Object, e As EventArgs) Handles FAT_AL_PIS.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_AL_COFINS_Click(sender As Object, e As EventArgs) Handles FAT_AL_COFINS.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_AL_IPI_Click(sender As Object, e As EventArgs) Handles FAT_AL_IPI.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_AL_MARGEM_SUBST_Click(sender As Object, e As EventArgs) Handles FAT_AL_MARGEM_SUBST.Click
        Set_Regra(sender, 5)
    End Sub

    ''' <summary>
    ''' Reduction percentage and the ST margin rate also send 5. A click on FAT_PR_REDUCAO calls
    ''' Set_Regra with that control and 5.
    ''' </summary>
    Private Sub FAT_PR_REDUCAO_Click(sender As Object, e As EventArgs) Handles FAT_PR_REDUCAO.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_BASE_ICMS_Click(sender As Object, e As EventArgs) Handles FAT_VL_BASE_ICMS.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_BASE_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles FAT_VL_BASE_ICMS_SUBST.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_BASE_IPI_Click(sender As Object, e As EventArgs) Handles FAT_VL_BASE_IPI.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_ICMS_Click(sender As Object, e As EventArgs) Handles FAT_VL_ICMS.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_ICMS_SUBST_Click(sender As Object, e As EventArgs) Handles FAT_VL_ICMS_SUBST.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_IPI_Click(sender As Object, e As EventArgs) Handles FAT_VL_IPI.Click
        Set_Regra(sender, 5)
    End Sub

    ''' <summary>
    ''' Freight, insurance, other charges and the two discount fields close the FAT group and all
    ''' keep code 5.
    ''' </summary>
    Private Sub FAT_VL_FRETE_Click(sender As Object, e As EventArgs) Handles FAT_VL_FRETE.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_SEGURO_Click(sender As Object, e As EventArgs) Handles FAT_VL_SEGURO.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_OUTRAS_Click(sender As Object, e As EventArgs) Handles FAT_VL_OUTRAS.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_DESCONTO_RATEADO_Click(sender As Object, e As EventArgs) Handles FAT_VL_DESCONTO_RATEADO.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_DESCONTO_ITEM_Click(sender As Object, e As EventArgs) Handles FAT_VL_DESCONTO_ITEM.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_PIS_Click(sender As Object, e As EventArgs) Handles FAT_VL_PIS.Click
        Set_Regra(sender, 5)
    End Sub

    Private Sub FAT_VL_COFINS_Click(sender As Object, e As EventArgs) Handles FAT_VL_COFINS.Click
        Set_Regra(sender, 5)
    End Sub


    ''' <summary>
    ''' The FAT_OBS_IMPOSTOS_SERVICOS_ controls send 27 instead of 5. Their service quantity and
    ''' value fields never share a code with the FAT_ fields of the same kind.
    ''' </summary>
    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_NR_QUANTIDADE_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_NR_QUANTIDADE.Click
        Set_Regra(sender, 27)
    End Sub

    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_UNITARIO_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_UNITARIO.Click
        Set_Regra(sender, 27)
    End Sub

    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_TOTAL_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_TOTAL.Click
        Set_Regra(sender, 27)
    End Sub

    ''' <summary>
    ''' ISS base, rate and value appear only in this group, each passing 27.
    ''' </summary>
    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_ISS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_ISS.Click
        Set_Regra(sender, 27)
    End Sub
    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_AL_ISS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_AL_ISS.Click
        Set_Regra(sender, 27)
    End Sub
    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS.Click
        Set_Regra(sender, 27)
    End Sub
    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS.Click
        Set_Regra(sender, 27)
    End Sub
    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS.Click
        Set_Regra(sender, 27)
    End Sub
    ''' <summary>
    ''' INSS is the last service-tax control wired in the file. Like the PIS and COFINS handlers
    ''' before it, it passes its own control with 27.
    ''' </summary>
    Private Sub FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_Click(sender As Object, e As EventArgs) Handles FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS.Click
        Set_Regra(sender, 27)
    End Sub

End Class
