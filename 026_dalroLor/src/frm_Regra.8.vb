' Confirms a formula typed in txt_Formula and writes it, unchanged, into one specific rule text
' box on another form. The destination is chosen only by the string in Variaveis.frm_Chamou, so
' whatever opens this form must set that value first, and each value names both a screen and a
' rule field. Destinations are reached through names such as frm_CME and frm_Servicos, not through
' a reference handed to this form, so the text lands on whatever object those names resolve to at
' the moment of the click. The form then closes, and any exception is passed to Trata_Erros
' instead.
Partial Public Class frm_Regra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The formula is copied as is, with no trimming, parsing or validation here, so an empty
    ''' txt_Formula clears the chosen target field.
    ''' </summary>
    Private Sub btn_Ok_Click(sender As Object, e As EventArgs) Handles btn_Ok.Click
        Try
            ' Each Case is an exact string literal, so adding a rule field means adding a literal
            ' here that equals the value the opener stores in Variaveis.frm_Chamou; a value
            ' spelled differently matches nothing.
            Select Case Variaveis.frm_Chamou
                Case "frm_Simulador_Venda_Regra_Preco_Sugerido"
                    frm_Simulador_Venda_Regra.txt_Regra_Preco_Sugerido.Text = txt_Formula.Text

                Case "frm_Simulador_Venda_Regra_Preco_Sugerido_Minimo"
                    frm_Simulador_Venda_Regra.txt_Regra_Preco_Sugerido_Minimo.Text = txt_Formula.Text

                ' frm_CME receives the largest group of keys, and every frm_CME key below maps to
                ' its own distinct text box, so no two keys overwrite the same field on that form.
                Case "frm_CME_Regra_Custo_Final"
                    frm_CME.txt_Regra_Custo_Final.Text = txt_Formula.Text

                ' The frm_CME_Impostos_Retidos keys end in the tax name without an underscore
                ' (RegraCSLL, RegraINSS and so on), matching its txtRegra controls rather than the
                ' txt_Regra_ naming used by most other targets.
                Case "frm_CME_Impostos_Retidos_RegraCSLL"
                    frm_CME_Impostos_Retidos.txtRegraCSLL.Text = txt_Formula.Text

                Case "frm_CME_Impostos_Retidos_RegraINSS"
                    frm_CME_Impostos_Retidos.txtRegraINSS.Text = txt_Formula.Text

                Case "frm_CME_Impostos_Retidos_RegraISS"
                    frm_CME_Impostos_Retidos.txtRegraISS.Text = txt_Formula.Text

                Case "frm_CME_Impostos_Retidos_RegraIRRF"
                    frm_CME_Impostos_Retidos.txtRegraIRRF.Text = txt_Formula.Text

                Case "frm_CME_Impostos_Retidos_RegraPIS"
                    frm_CME_Impostos_Retidos.txtRegraPIS.Text = txt_Formula.Text

                Case "frm_CME_Impostos_Retidos_RegraCofins"
                    frm_CME_Impostos_Retidos.txtRegraCofins.Text = txt_Formula.Text

                Case "frm_Materiais_Regra_Custo_Final"
                    frm_Materiais.txt_Regra_Custo_Final.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Base_Calculo_ISS"
                    frm_Servicos.txt_Regra_Base_Calculo_ISS.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_ISS"
                    frm_Servicos.txt_Regra_Valor_ISS.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Base_Calculo_INSS"
                    frm_Servicos.txt_Regra_Base_Calculo_INSS.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_INSS"
                    frm_Servicos.txt_Regra_Valor_INSS.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Base_Calculo_IRRF"
                    frm_Servicos.txt_Regra_Base_Calculo_IRRF.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_IRRF"
                    frm_Servicos.txt_Regra_Valor_IRRF.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Base_Calculo_CSLL"
                    frm_Servicos.txt_Regra_Base_Calculo_CSLL.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_CSLL"
                    frm_Servicos.txt_Regra_Valor_CSLL.Text = txt_Formula.Text

                ' The key ends in OBS_Impostos but the destination is
                ' txt_Regra_Observacao_Servico; the key need not resemble the field name, it only
                ' has to equal the stored frm_Chamou value.
                Case "frm_Servicos_Regra_OBS_Impostos"
                    frm_Servicos.txt_Regra_Observacao_Servico.Text = txt_Formula.Text

                Case "frm_CME_Regra_OBS_NF"
                    frm_CME.txt_Regra_OBS_NF.Text = txt_Formula.Text

                Case "frm_Tipo_Documentos_Regra_OBS_NF"
                    frm_Tipo_Documentos.txt_Regra_OBS_NF.Text = txt_Formula.Text

                Case "frm_CME_Regra_OBS_Item"
                    frm_CME.txt_Regra_OBS_Item.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_ICMS"
                    frm_CME.txt_Regra_Base_ICMS.Text = txt_Formula.Text

                Case "frm_Orcamentos_Configuracoes_Regra_Lucro"
                    frm_Orcamentos_Configuracoes.txt_Regra_Lucro.Text = txt_Formula.Text

                Case "frm_Orcamentos_Configuracoes_Regra_Margem"
                    frm_Orcamentos_Configuracoes.txt_Regra_Margem.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_ICMSST"
                    frm_CME.txt_Regra_Base_ICMSST.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_ICMS"
                    frm_CME.txt_Regra_Valor_ICMS.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_ICMSST"
                    frm_CME.txt_Regra_Valor_ICMSST.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_IPI"
                    frm_CME.txt_Regra_Base_IPI.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_IPI"
                    frm_CME.txt_Regra_Valor_IPI.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_PIS"
                    frm_CME.txt_Regra_Valor_PIS.Text = txt_Formula.Text

                ' Retained PIS exists on both frm_CME and frm_Servicos under the same control name
                ' txt_Regra_Valor_Pis_Retido, so only the key prefix decides which form receives
                ' the text; the retained Cofins pair further down works the same way.
                Case "frm_CME_Regra_Valor_PIS_Retido"
                    frm_CME.txt_Regra_Valor_Pis_Retido.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_PIS_Retido"
                    frm_Servicos.txt_Regra_Valor_Pis_Retido.Text = txt_Formula.Text

                Case "frm_CME_Regra_Receita_PIS_Cofins"
                    frm_CME.txt_Regra_Receita_PIS_Cofins.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_PIS"
                    frm_CME.txt_Regra_Base_PIS.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_Cofins"
                    frm_CME.txt_Regra_Valor_Cofins.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_Cofins_Retido"
                    frm_CME.txt_Regra_Valor_Cofins_Retido.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_Cofins_Retido"
                    frm_Servicos.txt_Regra_Valor_Cofins_Retido.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_ISS_Retido"
                    frm_Servicos.txt_Regra_Valor_ISS_Retido.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_INSS_Retido"
                    frm_Servicos.txt_Regra_Valor_INSS_Retido.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_IRRF_Retido"
                    frm_Servicos.txt_Regra_Valor_IRRF_Retido.Text = txt_Formula.Text

                Case "frm_Servicos_Regra_Valor_CSLL_Retido"
                    frm_Servicos.txt_Regra_Valor_CSLL_Retido.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_Cofins"
                    frm_CME.txt_Regra_Base_Cofins.Text = txt_Formula.Text

                ' Two keys, one for services and one for products, share a single destination,
                ' frm_Formularios.txt_Regra_OBS, although both key prefixes name
                ' frm_Ordem_Servico.
                Case "frm_Ordem_Servico_Servicos_Regra_OBS",
                     "frm_Ordem_Servico_Produtos_Regra_OBS"
                    frm_Formularios.txt_Regra_OBS.Text = txt_Formula.Text

                Case "frm_Materiais_Ficha_Tecnica_Regra_Tabela_Consumo"
                    frm_Materiais_Ficha_Tecnica.txt_Regra_Tabela_Consumo.Text = txt_Formula.Text

                Case "frm_Filial_Configuracoes_Markup_Regra_Markup"
                    frm_Filial_Configuracoes_Markup.txt_Regra_Markup.Text = txt_Formula.Text

                Case "frm_Filial_Configuracoes_Markup_Regra_Markup_Minimo"
                    frm_Filial_Configuracoes_Markup.txt_Regra_Markup_Minimo.Text = txt_Formula.Text

                ' The UF variants write to frm_Filial_Configuracoes_Markup_UF, whose controls
                ' reuse the names txt_Regra_Markup and txt_Regra_Markup_Minimo; the _UF_ in the
                ' key is what routes here instead of frm_Filial_Configuracoes_Markup.
                Case "frm_Filial_Configuracoes_Markup_UF_Regra_Markup"
                    frm_Filial_Configuracoes_Markup_UF.txt_Regra_Markup.Text = txt_Formula.Text

                Case "frm_Filial_Configuracoes_Markup_UF_Regra_Markup_Minimo"
                    frm_Filial_Configuracoes_Markup_UF.txt_Regra_Markup_Minimo.Text = txt_Formula.Text

                Case "frm_Filial_Configuracoes_Markup_Regra_Tabela_Preco"
                    frm_Filial_Configuracoes_Markup.txt_Regra_Tabela_Preco.Text = txt_Formula.Text

                Case "frm_Filial_Configuracoes_Markup_Regra_Tabela_Preco_Minimo"
                    frm_Filial_Configuracoes_Markup.txt_Regra_Tabela_Preco_Minimo.Text = txt_Formula.Text

                Case "frm_Ordem_Producao_Configuracoes_Regra_Markup"
                    frm_Ordem_Producao_Configuracoes.txt_Regra_Markup.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_Credito_ICMSST"
                    frm_CME.txt_Regra_Base_Credito_ICMSST.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_Credito_ICMSST"
                    frm_CME.txt_Regra_Valor_Credito_ICMSST.Text = txt_Formula.Text

                Case "frm_CME_Regra_Custo_Operacao"
                    frm_CME.txt_Regra_Custo_Operacao.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_ICMS_GNRE"
                    frm_CME.txt_Regra_Valor_ICMS_GNRE.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_ICMS_ST_GNRE"
                    frm_CME.txt_Regra_Base_ICMS_ST_GNRE.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_ICMS_ST_GNRE"
                    frm_CME.txt_Regra_Valor_ICMS_ST_GNRE.Text = txt_Formula.Text

                ' The key ends in Valor_Contabil while the control written is txt_Regra_Contabil.
                Case "frm_Tabela_Contabil_Regra_Valor_Contabil"
                    frm_Tabela_Contabil.txt_Regra_Contabil.Text = txt_Formula.Text

                Case "frm_CME_Regra_DIFAL_Base_ICMS_UF_Destino"
                    frm_CME.txt_Regra_DIFAL_Base_ICMS_UF_Destino.Text = txt_Formula.Text

                Case "frm_CME_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
                    frm_CME.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Text = txt_Formula.Text

                Case "frm_CME_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
                    frm_CME.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Text = txt_Formula.Text

                ' This key ends in MarkupMinimo with no underscore, unlike the markup key for the
                ' same form, and targets txtRegraMarkupMinimo.
                Case "frm_Ordem_Producao_Configuracoes_Regra_MarkupMinimo"
                    frm_Ordem_Producao_Configuracoes.txtRegraMarkupMinimo.Text = txt_Formula.Text

                Case "frm_Compras_Configuracoes_Regra_Quantidade_Sugerida"
                    frm_Compras_Configuracoes.txt_RegraQuantidadeSugerida.Text = txt_Formula.Text

                Case "frm_CME_Regra_Ressarcimento_ICMS_ST"
                    frm_CME.txt_Regra_Ressarcimento_ICMS_ST.Text = txt_Formula.Text

                ' The IBS/CBS base and the Imposto Seletivo base can each be edited from frm_CME
                ' and from frm_ReformaTributaria; both forms expose identically named controls, so
                ' only the key prefix selects the target.
                Case "frm_CME_Regra_Base_IBS_CBS"
                    frm_CME.txtRegraBaseIBSCBS.Text = txt_Formula.Text

                Case "frm_ReformaTributaria_Regra_Base_IBS_CBS"
                    frm_ReformaTributaria.txtRegraBaseIBSCBS.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_Imposto_Seletivo"
                    frm_CME.txtRegraBaseImpostoSeletivo.Text = txt_Formula.Text

                Case "frm_ReformaTributaria_Regra_Base_Imposto_Seletivo"
                    frm_ReformaTributaria.txtRegraBaseImpostoSeletivo.Text = txt_Formula.Text

                ' FUST and Funttel each have separate base and value keys, giving four distinct
                ' controls on frm_CME.
                Case "frm_CME_Regra_Base_FUST"
                    frm_CME.txtRegraBaseFUST.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_FUST"
                    frm_CME.txtRegraValorFUST.Text = txt_Formula.Text

                Case "frm_CME_Regra_Base_Funttel"
                    frm_CME.txtRegraBaseFunttel.Text = txt_Formula.Text

                Case "frm_CME_Regra_Valor_Funttel"
                    frm_CME.txtRegraValorFunttel.Text = txt_Formula.Text

            End Select
            ' Close runs after the Select whether or not a Case matched, so an unrecognised
            ' frm_Chamou value dismisses the editor and the formula is discarded. If an assignment
            ' throws, control jumps to Catch and this line is skipped, leaving the form open.
            Me.Close()
        Catch ex As Exception
            ' The message handed to Trata_Erros is the exception text, a newline, the label and
            ' the current method name, which resolves to btn_Ok_Click here; Me.Name identifies
            ' this form and Nothing is passed as the third argument.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
