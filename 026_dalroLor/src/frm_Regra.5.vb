' Sets up one shared formula-editor form according to which screen opened it, read from
' Variaveis.frm_Chamou when the form loads. Each recognised caller key attaches one context menu
' to txt_Formula and usually replaces the window title as well. The rb_Produtos and rb_Servicos
' buttons are hidden first and shown again for one caller only. A key that matches no Case leaves
' the designer title and whatever context menu txt_Formula already has. Callers must set
' Variaveis.frm_Chamou before the form loads, because the value is read only here.
Imports System.Data.OleDb

Partial Public Class frm_Regra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the form first loads. All configuration is chosen by the single string in
    ''' Variaveis.frm_Chamou, and none of it depends on data already in txt_Formula.
    ''' </summary>
    Private Sub frm_Regra_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both buttons start hidden so that every caller except frm_CME_Regra_OBS_Item gets no
        ' product/service choice. The Case that needs them turns them back on, which only works
        ' because this reset comes before the Select.
        rb_Produtos.Visible = False
        rb_Servicos.Visible = False
        ' Select Case runs only the first Case whose string equals the key, so a repeated key
        ' would never reach its second branch; no key is repeated below. There is no Case Else, so
        ' an unrecognised key changes nothing beyond the two hidden buttons.
        Select Case Variaveis.frm_Chamou
            ' The suggested-price and minimum-price simulator keys share mnu_Simulador_Venda and
            ' set no title, so the window keeps its designer caption for both.
            Case = "frm_Simulador_Venda_Regra_Preco_Sugerido"
                txt_Formula.ContextMenuStrip = mnu_Simulador_Venda
            Case = "frm_Simulador_Venda_Regra_Preco_Sugerido_Minimo"
                txt_Formula.ContextMenuStrip = mnu_Simulador_Venda
            ' frm_CME_Regra_Custo_Final sets no title, while frm_Materiais_Regra_Custo_Final and
            ' frm_CME_Regra_Custo_Operacao attach the same mnu_Compras_Entradas menu and do
            ' retitle the window.
            Case = "frm_CME_Regra_Custo_Final"
                txt_Formula.ContextMenuStrip = mnu_Compras_Entradas
            ' The six retained-tax keys from frm_CME_Impostos_Retidos all attach
            ' mnu_Cme_Imposto_Retido and differ only in the title text.
            Case = "frm_CME_Impostos_Retidos_RegraCSLL"
                txt_Formula.ContextMenuStrip = mnu_Cme_Imposto_Retido
                Me.Text = "Regra Base de Cálculo CSSL Retido"
            Case = "frm_CME_Impostos_Retidos_RegraINSS"
                txt_Formula.ContextMenuStrip = mnu_Cme_Imposto_Retido
                Me.Text = "Regra Base de Cálculo INSS Retido"
            Case = "frm_CME_Impostos_Retidos_RegraISS"
                txt_Formula.ContextMenuStrip = mnu_Cme_Imposto_Retido
                Me.Text = "Regra Base de Cálculo ISS Retido"
            Case = "frm_CME_Impostos_Retidos_RegraIRRF"
                txt_Formula.ContextMenuStrip = mnu_Cme_Imposto_Retido
                Me.Text = "Regra Base de Cálculo IRRF Retido"

            Case = "frm_CME_Impostos_Retidos_RegraPIS"
                txt_Formula.ContextMenuStrip = mnu_Cme_Imposto_Retido
                Me.Text = "Regra Base de Cálculo PIS Retido"
            Case = "frm_CME_Impostos_Retidos_RegraCofins"
                txt_Formula.ContextMenuStrip = mnu_Cme_Imposto_Retido
                Me.Text = "Regra Base de Cálculo Cofins Retido"
            Case = "frm_Materiais_Regra_Custo_Final"
                txt_Formula.ContextMenuStrip = mnu_Compras_Entradas
                Me.Text = "Regra Cálculo Custo Final"
            ' Every frm_Servicos key uses mnu_Faturamento_Observacao_Servicos, 15 branches in all
            ' including the PIS retido key further down. This first one sets no title, so the
            ' caption stays as designed.
            Case = "frm_Servicos_Regra_Base_Calculo_ISS"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
            Case = "frm_Servicos_Regra_Valor_ISS"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Base de Cálculo ISS"
            Case = "frm_Servicos_Regra_Base_Calculo_INSS"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Base de Cálculo INSS"
            Case = "frm_Servicos_Regra_Valor_INSS"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Valor INSS"
            Case = "frm_Servicos_Regra_Base_Calculo_IRRF"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Base de Cálculo IRRF"
            Case = "frm_Servicos_Regra_Valor_IRRF"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Valor IRRF"
            Case = "frm_Servicos_Regra_Base_Calculo_CSLL"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Base de Cálculo CSLL"
            Case = "frm_Servicos_Regra_Valor_CSLL"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Valor CSLL"
            Case = "frm_Servicos_Regra_OBS_Impostos"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Observações de Impostos de Serviços"
            ' frm_Notas_Faturamento is the only key that attaches mnu_Faturamento, and it leaves
            ' the title unchanged.
            Case = "frm_Notas_Faturamento"
                txt_Formula.ContextMenuStrip = mnu_Faturamento
            ' Two callers from different screens get the same menu and the same title, so the
            ' editor looks identical whichever one opened it.
            Case = "frm_CME_Regra_OBS_NF" 'Observação
                txt_Formula.ContextMenuStrip = mnu_Observacao_NF
                Me.Text = "Regra Observações de Nota Fiscal"
            Case = "frm_Tipo_Documentos_Regra_OBS_NF" 'Observação
                txt_Formula.ContextMenuStrip = mnu_Observacao_NF
                Me.Text = "Regra Observações de Nota Fiscal"

            ' This is the only branch that makes rb_Produtos and rb_Servicos visible; every other
            ' key leaves them hidden by the reset at the top of the handler.
            Case = "frm_CME_Regra_OBS_Item" 'Observação
                txt_Formula.ContextMenuStrip = mnu_Observacao_Item
                Me.Text = "Regra Observações Item Nota Fiscal"
                rb_Produtos.Visible = True
                rb_Servicos.Visible = True

            ' mnu_Impostos is attached by 25 branches, more than any other menu. They cover the
            ' CME ICMS, ICMS ST, IPI, PIS, Cofins, credit, DIFAL, IBS/CBS, Imposto Seletivo, FUST
            ' and Funttel keys and the two ReformaTributaria keys.
            Case = "frm_CME_Regra_Base_ICMS"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo ICMS"
            ' The profit and margin keys from the budget configuration share mnu_Regra_Margem and
            ' differ only in title.
            Case = "frm_Orcamentos_Configuracoes_Regra_Lucro"
                txt_Formula.ContextMenuStrip = mnu_Regra_Margem
                Me.Text = "Regra de Lucro"
            Case = "frm_Orcamentos_Configuracoes_Regra_Margem"
                txt_Formula.ContextMenuStrip = mnu_Regra_Margem
                Me.Text = "Regra de Margem"

            Case = "frm_CME_Regra_Base_ICMSST"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo ICMS ST"
            Case = "frm_CME_Regra_Valor_ICMS"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Cálculo Valor de ICMS"
            Case = "frm_CME_Regra_Valor_ICMSST"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Cálculo Valor de ICMS ST"
            Case = "frm_CME_Regra_Base_IPI"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo do IPI"
            Case = "frm_CME_Regra_Valor_IPI"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Cálculo Valor do IPI"
            Case = "frm_CME_Regra_Valor_PIS"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Cálculo Valor do PIS"
            ' This CME key and the frm_Servicos key right after it set the same title but attach
            ' different menus, so the caption alone does not show which variable list the user
            ' gets.
            Case = "frm_CME_Regra_Valor_PIS_Retido"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Cálculo Valor do PIS Retido"
            Case = "frm_Servicos_Regra_Valor_PIS_Retido"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Cálculo Valor do PIS Retido"

            ' mnu_Receita_PIS_Cofins is used only by this key and frm_CME_Regra_Receita_Cofins.
            ' This one is titled for PIS and the other for Cofins.
            Case = "frm_CME_Regra_Receita_PIS_Cofins"
                txt_Formula.ContextMenuStrip = mnu_Receita_PIS_Cofins
                Me.Text = "Regra Cálculo Receita do PIS"
            Case = "frm_CME_Regra_Base_PIS"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo do PIS"
            Case = "frm_CME_Regra_Valor_Cofins"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Cálculo Valor do Cofins"

            ' Retained Cofins from CME uses the tax menu, while the retained Cofins key from
            ' frm_Servicos below uses the services menu.
            Case = "frm_CME_Regra_Valor_Cofins_Retido"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Cálculo Valor do Cofins Retido"

            ' The retained Cofins, ISS and INSS service keys set no title, unlike the IRRF and
            ' CSLL ones that follow, so those three windows keep the designer caption.
            Case = "frm_Servicos_Regra_Valor_Cofins_Retido"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
            Case = "frm_Servicos_Regra_Valor_ISS_Retido"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
            Case = "frm_Servicos_Regra_Valor_INSS_Retido"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
            Case = "frm_Servicos_Regra_Valor_IRRF_Retido"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Cálculo Valor do IRRF Retido"
            Case = "frm_Servicos_Regra_Valor_CSLL_Retido"
                txt_Formula.ContextMenuStrip = mnu_Faturamento_Observacao_Servicos
                Me.Text = "Regra Cálculo Valor do CSLL Retido"

            ' A blank line between a Case and its statements, as in the next branch, does not
            ' change which statements belong to it.
            Case = "frm_CME_Regra_Receita_Cofins"
                txt_Formula.ContextMenuStrip = mnu_Receita_PIS_Cofins
                Me.Text = "Regra Cálculo Receita do Cofins"
            Case = "frm_CME_Regra_Base_Cofins"

                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo do Cofins"

            ' The service and product variants of the service-order observation each get their own
            ' menu, so each editor offers a different set of insertable items.
            Case = "frm_Ordem_Servico_Servicos_Regra_OBS" 'Observação
                txt_Formula.ContextMenuStrip = mnu_Ordem_Servico_Observacao_Servico
                Me.Text = "Regra Observações Ordem de Serviço - Serviços"
            Case = "frm_Ordem_Servico_Produtos_Regra_OBS" 'Observação
                txt_Formula.ContextMenuStrip = mnu_Ordem_Servico_Observacao_Produto
                Me.Text = "Regra Observações Ordem de Serviço - Produtos"
            ' The technical-sheet consumption table has a menu used by no other key.
            Case = "frm_Materiais_Ficha_Tecnica_Regra_Tabela_Consumo"
                txt_Formula.ContextMenuStrip = mnu_Ficha_Tecnica_Tabela_Consumo
                Me.Text = "Regra Tabela Consumo Ficha Técnica - Produtos"
            ' Six branch-configuration markup keys, including the UF variants, share mnu_Markup.
            ' The UF keys reuse the same titles as their non-UF counterparts.
            Case = "frm_Filial_Configuracoes_Markup_Regra_Markup"
                txt_Formula.ContextMenuStrip = mnu_Markup
                Me.Text = "Regra Markup"
            Case = "frm_Filial_Configuracoes_Markup_Regra_Tabela_Preco" 'Preço
                txt_Formula.ContextMenuStrip = mnu_Markup
                Me.Text = "Regra Tabela Preço"
            Case = "frm_Filial_Configuracoes_Markup_Regra_Tabela_Preco_Minimo" 'Preço
                txt_Formula.ContextMenuStrip = mnu_Markup
                Me.Text = "Regra Tabela Preço valor Mínimo"
            Case = "frm_Filial_Configuracoes_Markup_UF_Regra_Markup"
                txt_Formula.ContextMenuStrip = mnu_Markup
                Me.Text = "Regra Markup"
            Case = "frm_Filial_Configuracoes_Markup_Regra_Markup_Minimo"
                txt_Formula.ContextMenuStrip = mnu_Markup
                Me.Text = "Regra Markup Minimo"
            Case = "frm_Filial_Configuracoes_Markup_UF_Regra_Markup_Minimo"
                txt_Formula.ContextMenuStrip = mnu_Markup
                Me.Text = "Regra Markup Minimo"

            ' The production-order markup keys use two separate menus, mnu_Markup_Ordem_Producao
            ' for markup and mnu_MarkupMinimo for the minimum, rather than the shared mnu_Markup.
            Case = "frm_Ordem_Producao_Configuracoes_Regra_Markup"
                txt_Formula.ContextMenuStrip = mnu_Markup_Ordem_Producao
                Me.Text = "Regra Markup"

            Case = "frm_Ordem_Producao_Configuracoes_Regra_MarkupMinimo"
                txt_Formula.ContextMenuStrip = mnu_MarkupMinimo
                Me.Text = "Regra Markup Mínimo"

            ' The ICMS ST credit base and value keys both attach mnu_Impostos and differ only in
            ' title.
            Case = "frm_CME_Regra_Base_Credito_ICMSST"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Crédito do ICMS ST Retido"
            Case = "frm_CME_Regra_Valor_Credito_ICMSST"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Valor de Crédito do ICMS ST Retido"
            Case = "frm_CME_Regra_Custo_Operacao"
                txt_Formula.ContextMenuStrip = mnu_Compras_Entradas
                Me.Text = "Regra Valor de Custo Operação"
            ' The three GNRE keys share mnu_Impostos_GNRE and differ only in title.
            Case = "frm_CME_Regra_Valor_ICMS_GNRE"
                txt_Formula.ContextMenuStrip = mnu_Impostos_GNRE
                Me.Text = "Regra Valor ICMS - GNRE"
            Case = "frm_CME_Regra_Base_ICMS_ST_GNRE"
                txt_Formula.ContextMenuStrip = mnu_Impostos_GNRE
                Me.Text = "Regra Base ICMS ST - GNRE"
            Case = "frm_CME_Regra_Valor_ICMS_ST_GNRE"
                txt_Formula.ContextMenuStrip = mnu_Impostos_GNRE
                Me.Text = "Regra Valor ICMS ST - GNRE"
            ' The accounting-table value rule is the only key that attaches mnu_Contabilizacao.
            Case = "frm_Tabela_Contabil_Regra_Valor_Contabil"
                txt_Formula.ContextMenuStrip = mnu_Contabilizacao
                Me.Text = "Regra Valor Tabela Contábil"
            ' The three DIFAL keys, for the destination base, destination value and sender value,
            ' all use the general tax menu.
            Case = "frm_CME_Regra_DIFAL_Base_ICMS_UF_Destino"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo ICMS UF Destino - DIFAL"
            Case = "frm_CME_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Valor ICMS UF Destino - DIFAL"
            Case = "frm_CME_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Valor ICMS UF Remetente - DIFAL"
            ' Suggested purchase quantity and ICMS ST reimbursement each attach a menu that no
            ' other key uses.
            Case = "frm_Compras_Configuracoes_Regra_Quantidade_Sugerida"
                txt_Formula.ContextMenuStrip = mnu_ComprasSugestao
                Me.Text = "Regra Quantidade Sugerida"
            Case = "frm_CME_Regra_Ressarcimento_ICMS_ST"
                txt_Formula.ContextMenuStrip = mnu_Ressarcimento_ICMS_ST
                Me.Text = "Regra Ressarcimento ICMS ST"
            ' IBS/CBS and Imposto Seletivo can each be opened from a CME key or a
            ' ReformaTributaria key. Both keys attach the same menu and title, so the two callers
            ' see an identical editor.
            Case = "frm_CME_Regra_Base_IBS_CBS"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo IBS/CBS"
            Case = "frm_ReformaTributaria_Regra_Base_IBS_CBS"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo IBS/CBS"
            Case = "frm_CME_Regra_Base_Imposto_Seletivo"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo Imposto Seletivo"
            Case = "frm_ReformaTributaria_Regra_Base_Imposto_Seletivo"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo Imposto Seletivo"

            ' The FUST and Funttel base and value keys end the list. Each attaches the tax menu
            ' and sets its own title.
            Case = "frm_CME_Regra_Base_FUST"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo FUST"

            Case = "frm_CME_Regra_Valor_FUST"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Valor FUST"

            Case = "frm_CME_Regra_Base_Funttel"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Base de Cálculo Funttel"

            Case = "frm_CME_Regra_Valor_Funttel"
                txt_Formula.ContextMenuStrip = mnu_Impostos
                Me.Text = "Regra Valor Funttel"

        End Select
    End Sub
End Class
