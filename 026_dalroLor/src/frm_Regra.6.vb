' When the form is shown, it copies the formula text to be edited from a rule text box on
' whichever form opened it, picking that box from the key string in Variaveis.frm_Chamou. The
' opener must set that key before showing this form. Each source form is reached through its VB
' default instance, so the text comes from that instance and not from any other open copy of the
' form. A key that matches no case leaves txt_Formula as it was. For the accounting-table key, the
' handler also sets which insertion menus are visible.
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Regra
    Inherits Form

    ''' <summary>
    ''' Shown is raised only the first time a form instance is displayed. If the same instance is
    ''' hidden and shown again, txt_Formula is not reloaded and still holds the earlier caller's
    ''' formula. The text is loaded after the window is already visible, so the box appears empty
    ''' for a moment before it is filled.
    ''' </summary>
    Private Sub frm_Regra_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Each Case compares the whole key string. Only one branch runs, and there is no Case
        ' Else, so an unknown or misspelled key silently leaves the formula box unchanged.
        Select Case Variaveis.frm_Chamou
            Case "frm_Simulador_Venda_Regra_Preco_Sugerido"
                ' The source box's Text is read once, when the form is shown. Later typing in the
                ' source form is not reflected here, and edits made here do not reach the source
                ' box through this handler.
                txt_Formula.Text = frm_Simulador_Venda_Regra.txt_Regra_Preco_Sugerido.Text

            Case "frm_Simulador_Venda_Regra_Preco_Sugerido_Minimo"
                txt_Formula.Text = frm_Simulador_Venda_Regra.txt_Regra_Preco_Sugerido_Minimo.Text

            Case "frm_CME_Regra_Custo_Final"
                ' Many keys below read from frm_CME. Each key is tied to exactly one of its rule
                ' boxes, so a new CME rule needs both a new key and a new Case here.
                txt_Formula.Text = frm_CME.txt_Regra_Custo_Final.Text

            Case "frm_CME_Impostos_Retidos_RegraCSLL"
                txt_Formula.Text = frm_CME_Impostos_Retidos.txtRegraCSLL.Text

            ' Callers must pass this key exactly as written. It does not follow the naming pattern
            ' of the neighbouring CSLL, ISS and IRRF keys.
            Case "frm_CME_Impostos_Retidos_RegraRegraINSS"
                txt_Formula.Text = frm_CME_Impostos_Retidos.txtRegraINSS.Text

            Case "frm_CME_Impostos_Retidos_RegraISS"
                txt_Formula.Text = frm_CME_Impostos_Retidos.txtRegraISS.Text

            Case "frm_CME_Impostos_Retidos_RegraIRRF"
                txt_Formula.Text = frm_CME_Impostos_Retidos.txtRegraIRRF.Text

            Case "frm_CME_Impostos_Retidos_RegraPIS"
                txt_Formula.Text = frm_CME_Impostos_Retidos.txtRegraPIS.Text

            Case "frm_CME_Impostos_Retidos_RegraCofins"
                txt_Formula.Text = frm_CME_Impostos_Retidos.txtRegraCofins.Text

            Case "frm_Materiais_Regra_Custo_Final"
                txt_Formula.Text = frm_Materiais.txt_Regra_Custo_Final.Text

            Case "frm_Servicos_Regra_Base_Calculo_ISS"
                txt_Formula.Text = frm_Servicos.txt_Regra_Base_Calculo_ISS.Text

            Case "frm_Servicos_Regra_Valor_ISS"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_ISS.Text

            Case "frm_Servicos_Regra_Base_Calculo_INSS"
                txt_Formula.Text = frm_Servicos.txt_Regra_Base_Calculo_INSS.Text

            Case "frm_Servicos_Regra_Valor_INSS"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_INSS.Text

            Case "frm_Servicos_Regra_Base_Calculo_IRRF"
                txt_Formula.Text = frm_Servicos.txt_Regra_Base_Calculo_IRRF.Text

            Case "frm_Servicos_Regra_Valor_IRRF"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_IRRF.Text

            Case "frm_Servicos_Regra_Base_Calculo_CSLL"
                txt_Formula.Text = frm_Servicos.txt_Regra_Base_Calculo_CSLL.Text

            Case "frm_Servicos_Regra_Valor_CSLL"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_CSLL.Text

            Case "frm_Servicos_Regra_OBS_Impostos"
                ' The key says OBS_Impostos, but the box read is txt_Regra_Observacao_Servico. A
                ' search for the box name will not turn up this key.
                txt_Formula.Text = frm_Servicos.txt_Regra_Observacao_Servico.Text

            Case "frm_CME_Regra_OBS_NF"
                txt_Formula.Text = frm_CME.txt_Regra_OBS_NF.Text

            Case "frm_Tipo_Documentos_Regra_OBS_NF"
                txt_Formula.Text = frm_Tipo_Documentos.txt_Regra_OBS_NF.Text

            Case "frm_CME_Regra_OBS_Item"
                txt_Formula.Text = frm_CME.txt_Regra_OBS_Item.Text

            Case "frm_CME_Regra_Base_ICMS"
                txt_Formula.Text = frm_CME.txt_Regra_Base_ICMS.Text

            Case "frm_Orcamentos_Configuracoes_Regra_Lucro"
                txt_Formula.Text = frm_Orcamentos_Configuracoes.txt_Regra_Lucro.Text

            Case "frm_Orcamentos_Configuracoes_Regra_Margem"
                txt_Formula.Text = frm_Orcamentos_Configuracoes.txt_Regra_Margem.Text

            Case "frm_CME_Regra_Base_ICMSST"
                txt_Formula.Text = frm_CME.txt_Regra_Base_ICMSST.Text

            Case "frm_CME_Regra_Valor_ICMS"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_ICMS.Text

            Case "frm_CME_Regra_Valor_ICMSST"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_ICMSST.Text

            Case "frm_CME_Regra_Base_IPI"
                txt_Formula.Text = frm_CME.txt_Regra_Base_IPI.Text

            Case "frm_CME_Regra_Valor_IPI"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_IPI.Text

            Case "frm_CME_Regra_Valor_PIS"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_PIS.Text

            Case "frm_CME_Regra_Valor_PIS_Retido"
                ' The key ends in PIS_Retido while the box is named txt_Regra_Valor_Pis_Retido.
                ' Only the key string has to match the caller's value.
                txt_Formula.Text = frm_CME.txt_Regra_Valor_Pis_Retido.Text

            Case "frm_Servicos_Regra_Valor_PIS_Retido"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_Pis_Retido.Text

            Case "frm_CME_Regra_Receita_PIS_Cofins"
                txt_Formula.Text = frm_CME.txt_Regra_Receita_PIS_Cofins.Text

            Case "frm_CME_Regra_Base_PIS"
                txt_Formula.Text = frm_CME.txt_Regra_Base_PIS.Text

            Case "frm_CME_Regra_Valor_Cofins"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_Cofins.Text

            Case "frm_CME_Regra_Valor_Cofins_Retido"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_Cofins_Retido.Text

            Case "frm_Servicos_Regra_Valor_Cofins_Retido"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_Cofins_Retido.Text

            Case "frm_Servicos_Regra_Valor_ISS_Retido"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_ISS_Retido.Text

            Case "frm_Servicos_Regra_Valor_INSS_Retido"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_INSS_Retido.Text

            Case "frm_Servicos_Regra_Valor_IRRF_Retido"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_IRRF_Retido.Text

            Case "frm_Servicos_Regra_Valor_CSLL_Retido"
                txt_Formula.Text = frm_Servicos.txt_Regra_Valor_CSLL_Retido.Text

            Case "frm_CME_Regra_Base_Cofins"
                txt_Formula.Text = frm_CME.txt_Regra_Base_Cofins.Text

            Case "frm_Ordem_Servico_Servicos_Regra_OBS", "frm_Ordem_Servico_Produtos_Regra_OBS"
                ' Two keys share this branch, and both read from frm_Formularios rather than from
                ' a form named after the key. Either ordem-de-serviço caller therefore gets the
                ' same text.
                txt_Formula.Text = frm_Formularios.txt_Regra_OBS.Text

            Case "frm_Materiais_Ficha_Tecnica_Regra_Tabela_Consumo"
                txt_Formula.Text = frm_Materiais_Ficha_Tecnica.txt_Regra_Tabela_Consumo.Text

            Case "frm_Filial_Configuracoes_Markup_Regra_Markup"
                txt_Formula.Text = frm_Filial_Configuracoes_Markup.txt_Regra_Markup.Text

            Case "frm_Filial_Configuracoes_Markup_Regra_Tabela_Preco"
                txt_Formula.Text = frm_Filial_Configuracoes_Markup.txt_Regra_Tabela_Preco.Text

            Case "frm_Filial_Configuracoes_Markup_Regra_Tabela_Preco_Minimo"
                txt_Formula.Text = frm_Filial_Configuracoes_Markup.txt_Regra_Tabela_Preco_Minimo.Text

            Case "frm_Filial_Configuracoes_Markup_Regra_Markup_Minimo"
                txt_Formula.Text = frm_Filial_Configuracoes_Markup.txt_Regra_Markup_Minimo.Text

            Case "frm_Filial_Configuracoes_Markup_UF_Regra_Markup"
                txt_Formula.Text = frm_Filial_Configuracoes_Markup_UF.txt_Regra_Markup.Text

            Case "frm_Filial_Configuracoes_Markup_UF_Regra_Markup_Minimo"
                txt_Formula.Text = frm_Filial_Configuracoes_Markup_UF.txt_Regra_Markup_Minimo.Text

            Case "frm_Ordem_Producao_Configuracoes_Regra_Markup"
                txt_Formula.Text = frm_Ordem_Producao_Configuracoes.txt_Regra_Markup.Text

            Case "frm_Ordem_Producao_Configuracoes_Regra_MarkupMinimo"
                ' The key ends in MarkupMinimo without an underscore, and the box is
                ' txtRegraMarkupMinimo. This differs from the Regra_Markup_Minimo spelling used by
                ' the markup cases above.
                txt_Formula.Text = frm_Ordem_Producao_Configuracoes.txtRegraMarkupMinimo.Text

            Case "frm_CME_Regra_Base_Credito_ICMSST"
                txt_Formula.Text = frm_CME.txt_Regra_Base_Credito_ICMSST.Text

            Case "frm_CME_Regra_Valor_Credito_ICMSST"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_Credito_ICMSST.Text

            Case "frm_CME_Regra_Custo_Operacao"
                txt_Formula.Text = frm_CME.txt_Regra_Custo_Operacao.Text

            Case "frm_CME_Regra_Valor_ICMS_GNRE"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_ICMS_GNRE.Text

            Case "frm_CME_Regra_Base_ICMS_ST_GNRE"
                txt_Formula.Text = frm_CME.txt_Regra_Base_ICMS_ST_GNRE.Text

            Case "frm_CME_Regra_Valor_ICMS_ST_GNRE"
                txt_Formula.Text = frm_CME.txt_Regra_Valor_ICMS_ST_GNRE.Text

            Case "frm_Tabela_Contabil_Regra_Valor_Contabil"
                ' This branch is the only one that changes anything besides the formula text. Each
                ' of the six menus gets its Visible value from Funcoes.Contains. The call receives
                ' the combo's SelectedIndex as a string, plus 0 and a per-menu number from 1 to 6.
                ' With no item selected, SelectedIndex is -1, so "-1" is what gets passed. Other
                ' callers never touch these menus, so they keep whatever visibility they already
                ' had.
                NotasFiscaisToolStripMenuItem.Visible = Funcoes.Contains(frm_Tabela_Contabil.cmb_PermitirUtilizar.SelectedIndex.ToString, 0, 1)
                FinanceiroToolStripMenuItem.Visible = Funcoes.Contains(frm_Tabela_Contabil.cmb_PermitirUtilizar.SelectedIndex.ToString, 0, 2)
                NotasFiscaisItensToolStripMenuItem.Visible = Funcoes.Contains(frm_Tabela_Contabil.cmb_PermitirUtilizar.SelectedIndex.ToString, 0, 3)
                OrdemDeProducaoToolStripMenuItem.Visible = Funcoes.Contains(frm_Tabela_Contabil.cmb_PermitirUtilizar.SelectedIndex.ToString, 0, 4)
                RequisicoesToolStripMenuItem.Visible = Funcoes.Contains(frm_Tabela_Contabil.cmb_PermitirUtilizar.SelectedIndex.ToString, 0, 5)
                ConhecimentoDeTransporteToolStripMenuItem.Visible = Funcoes.Contains(frm_Tabela_Contabil.cmb_PermitirUtilizar.SelectedIndex.ToString, 0, 6)
                ' The formula is loaded after the menus are set, but the two steps are
                ' independent. Reordering them would not change the result.
                txt_Formula.Text = frm_Tabela_Contabil.txt_Regra_Contabil.Text

            Case "frm_CME_Regra_DIFAL_Base_ICMS_UF_Destino"
                ' The three DIFAL keys each read their own CME box. The destination-state base,
                ' the destination value and the sending-state value are kept as separate formulas.
                txt_Formula.Text = frm_CME.txt_Regra_DIFAL_Base_ICMS_UF_Destino.Text

            Case "frm_CME_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
                txt_Formula.Text = frm_CME.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Text

            Case "frm_CME_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
                txt_Formula.Text = frm_CME.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Text

            Case "frm_Compras_Configuracoes_Regra_Quantidade_Sugerida"
                ' The key uses underscores, but the source box is txt_RegraQuantidadeSugerida.
                ' Only the key string must match what the caller stored.
                txt_Formula.Text = frm_Compras_Configuracoes.txt_RegraQuantidadeSugerida.Text

            Case "frm_CME_Regra_Ressarcimento_ICMS_ST"
                txt_Formula.Text = frm_CME.txt_Regra_Ressarcimento_ICMS_ST.Text

            Case "frm_CME_Regra_Base_IBS_CBS"
                ' IBS/CBS base rules exist on both frm_CME and frm_ReformaTributaria. The caller's
                ' key decides which form's box is read, even though both boxes share the name
                ' txtRegraBaseIBSCBS.
                txt_Formula.Text = frm_CME.txtRegraBaseIBSCBS.Text

            Case "frm_ReformaTributaria_Regra_Base_IBS_CBS"
                txt_Formula.Text = frm_ReformaTributaria.txtRegraBaseIBSCBS.Text

            Case "frm_CME_Regra_Base_Imposto_Seletivo"
                ' The selective-tax base follows the same split. One key is for frm_CME and one
                ' for frm_ReformaTributaria, and both read a box named
                ' txtRegraBaseImpostoSeletivo.
                txt_Formula.Text = frm_CME.txtRegraBaseImpostoSeletivo.Text

            Case "frm_ReformaTributaria_Regra_Base_Imposto_Seletivo"
                txt_Formula.Text = frm_ReformaTributaria.txtRegraBaseImpostoSeletivo.Text

            Case "frm_CME_Regra_Base_FUST"
                ' The FUST and Funttel cases each come as a base/value pair read from separate
                ' frm_CME boxes. Adding a case here is all this form needs to start loading such a
                ' rule.
                txt_Formula.Text = frm_CME.txtRegraBaseFUST.Text

            Case "frm_CME_Regra_Valor_FUST"
                txt_Formula.Text = frm_CME.txtRegraValorFUST.Text

            Case "frm_CME_Regra_Base_Funttel"
                txt_Formula.Text = frm_CME.txtRegraBaseFunttel.Text

            Case "frm_CME_Regra_Valor_Funttel"
                txt_Formula.Text = frm_CME.txtRegraValorFunttel.Text
        End Select
    End Sub

End Class
