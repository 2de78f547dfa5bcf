' Implements part of the frm_CME form: keyboard shortcuts, resetting for a new record, copying the
' loaded record, filling the ISSQN taxation combo, and the close sequence. frm_CME_KeyDown is the
' central dispatcher, sending each shortcut key to Novo, Gravar, the search form, Relatorio,
' Alterar, Excluir, Cancelar, Informacao_Tabelas or Close. Several handlers share one convention:
' a disabled btn_Editar means the record may have unsaved changes, so the user is asked whether to
' save. The X_ALTERAR field of the TbPermissoes recordset decides whether those prompts appear at
' all. Closing runs in order: FormClosing asks about saving and may cancel, then FormClosed
' releases TbCME and TbPermissoes. Copiar_Registro duplicates the current TBL_CME row and its
' TBL_CME_MENSAGEM_PADRAO rows under a new code, then reloads through Localizar.
Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after FormClosing has let the close proceed, so no save prompt is needed here; it only
    ''' releases the form's recordsets and the form itself.
    ''' </summary>
    Private Sub frm_CME_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Close is called only when State is 1, so an already closed recordset is just
            ' dropped. If TbCME is already Nothing, reading State throws, the Catch reports it,
            ' and Libera_Form is not reached.
            If TbCME.State = 1 Then TbCME.Close()
            TbCME = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            ' Runs last, after both recordsets are closed and cleared, so it cannot be skipped by
            ' an earlier step succeeding.
            Libera_Form(Me)
        Catch Ex As Exception
            ' Every handler in this form reports errors the same way: the exception text, a new
            ' line, "Natureza do Evento: " and the running method's name found by reflection (for
            ' example "frm_CME_FormClosed"), plus the form name.
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the path: 0 is the interactive path with the button and save checks, and 2
    ''' also closes TbCME before the reset. Any other value, such as 1, skips both blocks and goes
    ''' straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' Lets the status bar repaint before the work starts, so the "Aguarde..." text is
            ' actually shown.
            Application.DoEvents()
            If Comando = 0 Then
                ' A disabled btn_Novo means a new record is not allowed in the current state, so
                ' the shortcut does nothing and the status text stays at "Aguarde...".
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    ' A No answer does not stop the reset: the pending changes are discarded.
                    ' After Yes, the reset continues after Gravar(0) whatever its outcome.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If
            If Comando = 2 Then
                ' Closing TbCME here separates the form from the previously loaded row before the
                ' controls are reset.
                If TbCME.State = 1 Then TbCME.Close()
            End If
            ' The controls are reset first and Controla_Botoes(1) runs afterwards, so button
            ' states are set on a form that is already blank.
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Duplicates the record whose code is in txt_Codigo. The new row gets a code from
    ''' Busca_MaxItem and the current user in both user columns, and every other listed column is
    ''' copied from the source row.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            Dim Novo_Codigo As Long
            Dim Codigo_Origem As Long

            ' An empty or non-numeric txt_Codigo means no record is loaded, so nothing is copied
            ' and no code is requested.
            If Not IsNumeric(txt_Codigo.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            ' The source code is captured before the confirmation, so the copy comes from the
            ' record shown when the user chose to copy.
            Codigo_Origem = CLng(txt_Codigo.Text)
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()
            ' The value returned by Busca_MaxItem for CD_CME in TBL_CME, with an empty third
            ' argument, becomes the new row's key and is reused for the message copy below.
            Novo_Codigo = Busca_MaxItem("CD_CME", "TBL_CME", "")
            ' A single INSERT ... SELECT statement copies the row on the server. The insert column
            ' list and the SELECT list are matched by position, so a column added to one list must
            ' go in the same place in the other. Example: copying code 15 when the new code is 42
            ' inserts row 42 with 42 and Codigo_Usuario in the first three positions and every
            ' other value read from row 15. Only the listed columns are copied.
            CnBanco.Execute("INSERT INTO DBO.TBL_CME (" & _
                            "CD_CME, " & _
                            "CD_USUARIO, " & _
                            "CD_USUARIOAT, " & _
                            "CD_TRANSACAO, " & _
                            "CD_CFOP_CONTRIBUINTE, " & _
                            "CD_CFOP_NAO_CONTRIBUINTE, " & _
                            "CD_CFOP_SERVICO, " & _
                            "CD_CFOP_ECF, " & _
                            "CD_TABELA_CONTABIL, " & _
                            "DS_SITTRIBUTARIA, " & _
                            "DS_CME, " & _
                            "DS_EXTENSAO_CONTABIL, " & _
                            "X_ESTOQUE, " & _
                            "X_ATIVO, " & _
                            "X_IPI, " & _
                            "X_ICMS_CONTRIBUINTE, " & _
                            "X_ICMS_NAO_CONTRIBUINTE, " & _
                            "X_SITTRIBUTARIA, " & _
                            "X_FATURAMENTO, " & _
                            "X_REDICMS, " & _
                            "X_DIFALIQUOTA, " & _
                            "X_COFINS, " & _
                            "X_PIS, " & _
                            "X_CUSTO_MEDIO, " & _
                            "X_EXIGIBILIDADE_SUSPENSA, " & _
                            "X_ZONA_FRANCA, " & _
                            "X_IPI_BICMS, " & _
                            "X_FUNRURAL, " & _
                            "X_IRRF, " & _
                            "NR_MOD_BC, " & _
                            "NR_MOD_BCST, " & _
                            "X_CONTABILIDADE, " & _
                            "CD_SITTRIBUTARIA_IPI_ENTRADA, " & _
                            "CD_SITTRIBUTARIA_IPI_SAIDA, " & _
                            "CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA, " & _
                            "CD_SITTRIBUTARIA_PIS_COFINS_SAIDA, " & _
                            "X_INFORMAR_CONTA_CTB_ENTRADAS, " & _
                            "X_II, " & _
                            "CD_INTF_BASE_ICMS, " & _
                            "CD_INTF_DIF_BICMS_VLCONTABIL, " & _
                            "X_PRE_EMPREGO, " & _
                            "X_CALC_PRECO_VENDA_MARKUP, " & _
                            "X_ROYALTIE, " & _
                            "DS_EXTENSAO_CONTABIL_AVISTA, " & _
                            "X_REGRA_VENDA_SUBGRUPO, " & _
                            "X_CSLL, " & _
                            "X_INSS, " & _
                            "CD_TIPO_BASE_INSS, " & _
                            "X_EXIBIR_REL_FISCAL, " & _
                            "X_VENDA_ORDEM, " & _
                            "CD_TIPO_DOCUMENTO_VENDA_ORDEM, " & _
                            "X_SCANC, " & _
                            "X_ISIMP, " & _
                            "NR_OPERACAO_ANP, " & _
                            "NR_OPERACAO_ANP_NAO_REGULADO, " & _
                            "X_MOSTRAR_LMP, " & _
                            "NR_BASE_ICMSST_SCANC, " & _
                            "X_VENDA_FORA, " & _
                            "CD_TABELA_CONTABIL_APRAZO, " & _
                            "X_MOVIMENTA_LIMITE_CREDITO, " & _
                            "X_DIFERIMENTO_PARCIAL_ICMS, " & _
                            "NR_PERCENTUAL_DIFERIDO, " & _
                            "X_ZERA_BASE_VALOR_ICMS, " & _
                            "X_EXPORTACAO, " & _
                            "X_CREDITA_IPI, " & _
                            "X_DESABILITA_CALCULO_IMPOSTOS, " & _
                            "X_TOTAL_PRODUTO_NFE, " & _
                            "CD_EMPRESA, " & _
                            "CD_CME_DUPLICADA, " & _
                            "CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS, " & _
                            "CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS, " & _
                            "X_EXIBIR_REL_FATURAMENTO, " & _
                            "X_IPI_BICMSST, " & _
                            "DS_REGRA_CUSTO_FINAL, " & _
                            "X_DEDUZIR_ICMS_NORMAL_ZERA_BASE_VALOR_ICMS, " & _
                            "X_ATUALIZA_VALOR_REPOSICAO, " & _
                            "X_FRETE_BICMS, " & _
                            "NR_TRIBUTACAO_ISSQN, " & _
                            "X_OUTROS_VALORES_BICMS, DS_REGRA_OBS_NF, DS_REGRA_BASE_ICMS, " & _
                            "X_PAUTA_SOMENTE_BICMSST, " & _
                            "X_FRETE_BIPI, " & _
                            "X_ICMS_TOTAL_NF, " & _
                            "X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST, DS_REGRA_OBS_ITEM," & _
                            " DS_REGRA_BASE_ICMSST, " & _
                            "DS_REGRA_VALOR_ICMS, DS_REGRA_VALOR_ICMSST, DS_REGRA_BASE_IPI," & _
                            " DS_REGRA_VALOR_IPI, X_REDICMSST, X_II_TOTAL_NF, CD_SITTRIBUTARIA_ISS, CD_CME_DEVOLUCAO," & _
                            " X_ISS, CD_CME_TRANSFERENCIA, X_PIS_COFINS_POR_QUANTIDADE, X_DEDUZIR_DESCONTO_RATEADO_IMPOSTOS_SERVICOS, DS_REGRA_BASE_COFINS," & _
                            " DS_REGRA_BASE_PIS, DS_REGRA_VALOR_COFINS, DS_REGRA_VALOR_PIS, X_FRETE_BASE_PIS, X_FRETE_BASE_COFINS," & _
                            " X_IPI_BASE_PIS, X_IPI_BASE_COFINS, X_CREDITA_ICMS, CD_OPERACAO_FISCAL, CD_ANTECIPACAO," & _
                            " DS_REGRA_RECEITA_PIS_COFINS, X_OPERACAO_COMBUSTIVEL, X_SOMAR_PIS_TOTAL_NF, X_SOMAR_COFINS_TOTAL_NF, NR_ALIQUOTA_TRIBUTOS_NF," & _
                            " NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, DS_REGRA_VALOR_COFINS_RETIDO, DS_REGRA_VALOR_PIS_RETIDO" & _
                            ", X_VEICULOS_NOVOS_NFE, X_GERAR_IMPOSTOS_RETIDOS, X_VALIDAR_PAUTA_ACIMA_VALOR, X_IPI_POR_QUANTIDADE," & _
                            " X_INTEGRAR_PEDIDO_WEB, DS_REGRA_CUSTO_OPERACAO, X_GERA_C197_AUTOMATICO, X_CONSIDERAR_VALOR_IPI_PDV, X_IMPORTAR_IMPOSTOS_IPI_XML_NFE," & _
                            " X_ICMS_DESONERADO, NR_MOTIVO_ICMS_DESONERADO, X_INDICADOR_INCENTIVO_ISS" & _
                            ", X_CREDITA_ICMS_ST, X_CFOP_PADRAO_ST_PDV, NR_TIPO_IMPOSTO_INTEGRACAO" & _
                            ", X_IMPORTAR_IMPOSTOS_XML_NFE, NR_GERAR_PRODUTOS_FICHA_TECNICA, X_CREDITA_PIS, " & _
                            "X_CREDITA_COFINS, NR_TIPO_MENSAGEM_CREDITO_ICMSST, DS_REGRA_VALOR_CREDITO_ICMS_ST, " & _
                            "DS_REGRA_BASE_CREDITO_ICMS_ST, X_EXIBIR_HISTORICO_MATERIAL, NR_EXIBILIDADE_ISS_NFE, " & _
                            "DS_REGRA_BASE_ICMS_ST_GNRE, DS_REGRA_VALOR_ICMS_ST_GNRE, DS_REGRA_VALOR_ICMS_GNRE, " & _
                            "X_ATUALIZA_DT_ULTIMA_COMPRA, X_GERAR_ICMS_ST_RETIDO_ANTERIORMENTE )" & _
                            "SELECT                " & Novo_Codigo & ", " & _
                            Codigo_Usuario & ", " & _
                            Codigo_Usuario & ", " & _
                            "CD_TRANSACAO, " & _
                            "CD_CFOP_CONTRIBUINTE, " & _
                            "CD_CFOP_NAO_CONTRIBUINTE, " & _
                            "CD_CFOP_SERVICO, " & _
                            "CD_CFOP_ECF, " & _
                            "CD_TABELA_CONTABIL, " & _
                            "DS_SITTRIBUTARIA, " & _
                            "DS_CME, " & _
                            "DS_EXTENSAO_CONTABIL, " & _
                            "X_ESTOQUE, " & _
                            "X_ATIVO, " & _
                            "X_IPI, " & _
                            "X_ICMS_CONTRIBUINTE, " & _
                            "X_ICMS_NAO_CONTRIBUINTE, " & _
                            "X_SITTRIBUTARIA, " & _
                            "X_FATURAMENTO, " & _
                            "X_REDICMS, " & _
                            "X_DIFALIQUOTA, " & _
                            "X_COFINS, " & _
                            "X_PIS, " & _
                            "X_CUSTO_MEDIO, " & _
                            "X_EXIGIBILIDADE_SUSPENSA, " & _
                            "X_ZONA_FRANCA, " & _
                            "X_IPI_BICMS, " & _
                            "X_FUNRURAL, " & _
                            "X_IRRF, " & _
                            "NR_MOD_BC, " & _
                            "NR_MOD_BCST, " & _
                            "X_CONTABILIDADE, " & _
                            "CD_SITTRIBUTARIA_IPI_ENTRADA, " & _
                            "CD_SITTRIBUTARIA_IPI_SAIDA, " & _
                            "CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA, " & _
                            "CD_SITTRIBUTARIA_PIS_COFINS_SAIDA, " & _
                            "X_INFORMAR_CONTA_CTB_ENTRADAS, " & _
                            "X_II, " & _
                            "CD_INTF_BASE_ICMS, " & _
                            "CD_INTF_DIF_BICMS_VLCONTABIL, " & _
                            "X_PRE_EMPREGO, " & _
                            "X_CALC_PRECO_VENDA_MARKUP, " & _
                            "X_ROYALTIE, " & _
                            "DS_EXTENSAO_CONTABIL_AVISTA, " & _
                            "X_REGRA_VENDA_SUBGRUPO, " & _
                            "X_CSLL, " & _
                            "X_INSS, " & _
                            "CD_TIPO_BASE_INSS, " & _
                            "X_EXIBIR_REL_FISCAL, " & _
                            "X_VENDA_ORDEM, " & _
                            "CD_TIPO_DOCUMENTO_VENDA_ORDEM, " & _
                            "X_SCANC, " & _
                            "X_ISIMP, " & _
                            "NR_OPERACAO_ANP, " & _
                            "NR_OPERACAO_ANP_NAO_REGULADO, " & _
                            "X_MOSTRAR_LMP, " & _
                            "NR_BASE_ICMSST_SCANC, " & _
                            "X_VENDA_FORA, " & _
                            "CD_TABELA_CONTABIL_APRAZO, " & _
                            "X_MOVIMENTA_LIMITE_CREDITO, " & _
                            "X_DIFERIMENTO_PARCIAL_ICMS, " & _
                            "NR_PERCENTUAL_DIFERIDO, " & _
                            "X_ZERA_BASE_VALOR_ICMS, " & _
                            "X_EXPORTACAO, " & _
                            "X_CREDITA_IPI, " & _
                            "X_DESABILITA_CALCULO_IMPOSTOS, " & _
                            "X_TOTAL_PRODUTO_NFE, " & _
                            "CD_EMPRESA, " & _
                            "CD_CME_DUPLICADA, " & _
                            "CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS, " & _
                            "CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS, " & _
                            "X_EXIBIR_REL_FATURAMENTO, " & _
                            "X_IPI_BICMSST, " & _
                            "DS_REGRA_CUSTO_FINAL, " & _
                            "X_DEDUZIR_ICMS_NORMAL_ZERA_BASE_VALOR_ICMS, " & _
                            "X_ATUALIZA_VALOR_REPOSICAO, " & _
                            "X_FRETE_BICMS, " & _
                            "NR_TRIBUTACAO_ISSQN, " & _
                            "X_OUTROS_VALORES_BICMS, " & _
                            "DS_REGRA_OBS_NF, " & _
                            "DS_REGRA_BASE_ICMS, " & _
                            "X_PAUTA_SOMENTE_BICMSST, " & _
                            "X_FRETE_BIPI, " & _
                            "X_ICMS_TOTAL_NF, " & _
                            "X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST, " & _
                            "DS_REGRA_OBS_ITEM, " & _
                            "DS_REGRA_BASE_ICMSST, " & _
                            "DS_REGRA_VALOR_ICMS, " & _
                            "DS_REGRA_VALOR_ICMSST, " & _
                            "DS_REGRA_BASE_IPI, " & _
                            "DS_REGRA_VALOR_IPI, " & _
                            "X_REDICMSST, " & _
                            "X_II_TOTAL_NF, " & _
                            "CD_SITTRIBUTARIA_ISS, " & _
                            "CD_CME_DEVOLUCAO, " & _
                            "X_ISS, " & _
                            "CD_CME_TRANSFERENCIA, " & _
                            "X_PIS_COFINS_POR_QUANTIDADE, " & _
                            "X_DEDUZIR_DESCONTO_RATEADO_IMPOSTOS_SERVICOS, " & _
                            "DS_REGRA_BASE_COFINS, " & _
                            "DS_REGRA_BASE_PIS, " & _
                            "DS_REGRA_VALOR_COFINS, " & _
                            "DS_REGRA_VALOR_PIS, " & _
                            "X_FRETE_BASE_PIS, " & _
                            "X_FRETE_BASE_COFINS, " & _
                            "X_IPI_BASE_PIS, " & _
                            "X_IPI_BASE_COFINS, " & _
                            "X_CREDITA_ICMS, " & _
                            "CD_OPERACAO_FISCAL, " & _
                            "CD_ANTECIPACAO, " & _
                            "DS_REGRA_RECEITA_PIS_COFINS, " & _
                            "X_OPERACAO_COMBUSTIVEL, " & _
                            "X_SOMAR_PIS_TOTAL_NF, " & _
                            "X_SOMAR_COFINS_TOTAL_NF, " & _
                            "NR_ALIQUOTA_TRIBUTOS_NF, " & _
                            "NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, " & _
                            "DS_REGRA_VALOR_COFINS_RETIDO, " & _
                            "DS_REGRA_VALOR_PIS_RETIDO, " & _
                            "X_VEICULOS_NOVOS_NFE, " & _
                            "X_GERAR_IMPOSTOS_RETIDOS, " & _
                            "X_VALIDAR_PAUTA_ACIMA_VALOR, " & _
                            "X_IPI_POR_QUANTIDADE, " & _
                            "X_INTEGRAR_PEDIDO_WEB, " & _
                            "DS_REGRA_CUSTO_OPERACAO, " & _
                            "X_GERA_C197_AUTOMATICO, " & _
                            "X_CONSIDERAR_VALOR_IPI_PDV, " & _
                            "X_IMPORTAR_IMPOSTOS_IPI_XML_NFE, " & _
                            "X_ICMS_DESONERADO, " & _
                            "NR_MOTIVO_ICMS_DESONERADO, " & _
                            "X_INDICADOR_INCENTIVO_ISS, " & _
                            "X_CREDITA_ICMS_ST, " & _
                            "X_CFOP_PADRAO_ST_PDV, " & _
                            "NR_TIPO_IMPOSTO_INTEGRACAO, " & _
                            "X_IMPORTAR_IMPOSTOS_XML_NFE, NR_GERAR_PRODUTOS_FICHA_TECNICA, X_CREDITA_PIS,  X_CREDITA_COFINS, " & _
                            "NR_TIPO_MENSAGEM_CREDITO_ICMSST, DS_REGRA_VALOR_CREDITO_ICMS_ST, DS_REGRA_BASE_CREDITO_ICMS_ST, X_EXIBIR_HISTORICO_MATERIAL, " & _
                            "NR_EXIBILIDADE_ISS_NFE, DS_REGRA_BASE_ICMS_ST_GNRE, DS_REGRA_VALOR_ICMS_ST_GNRE, DS_REGRA_VALOR_ICMS_GNRE, X_ATUALIZA_DT_ULTIMA_COMPRA, X_GERAR_ICMS_ST_RETIDO_ANTERIORMENTE " & _
                            "FROM DBO.TBL_CME " & _
                            "WHERE (CD_CME = " & Codigo_Origem & ")")
            ' A second step, because the default messages are stored in their own table keyed by
            ' CD_CME.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Mensagem Padrão."
            Application.DoEvents()
            ' Each CD_MENSAGEM row of the source code is inserted again under the new code, and a
            ' source with no messages copies nothing. This is a separate Execute call, so if it
            ' fails the Catch reports the error after the new TBL_CME row has already been
            ' inserted.
            CnBanco.Execute("INSERT INTO DBO.TBL_CME_MENSAGEM_PADRAO (" & _
                            "CD_CME, " & _
                            "CD_MENSAGEM" & _
                            ") SELECT " & _
                            "                  " & Novo_Codigo & ", " & _
                            "CD_MENSAGEM " & _
                            "FROM DBO.TBL_CME_MENSAGEM_PADRAO " & _
                            "WHERE CD_CME = " & Codigo_Origem)

            ' Codigo_Pesquisado holds the new code before Localizar runs, so the copy, not the
            ' source, is what the form moves to after the success message.
            Codigo_Pesquisado = Novo_Codigo
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the ISSQN taxation options for the raizMunicipio value given. One exact value gets
    ''' its own list of 18 entries, and every other value, including empty, gets the general list of
    ''' 13.
    ''' </summary>
    Private Sub SetItemsTributacaoIssqnThema(raizMunicipio As String)
        ' The drop-down is made wider than the box so the long descriptions can be read when the
        ' list opens.
        cmb_Tributacao_ISSQN.DropDownWidth = 390
        ' Clearing first means repeated calls replace the list instead of appending to it.
        cmb_Tributacao_ISSQN.Items.Clear()

        ' This is an exact string comparison, so extra spaces or a different format fall through
        ' to the general list.
        If raizMunicipio = "4314100" Then
            cmb_Tributacao_ISSQN.Items.Add("51 - Imposto Devido ao município, com obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("52 - Imposto devido ao município, sem obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("53 - Imposto recolhido pelo Regime Único de Arrecadação (Simples Nacional)")
            cmb_Tributacao_ISSQN.Items.Add("54 - Imposto devido ao município, com obrigação de retenção na fonte, tributado de acordo")
            cmb_Tributacao_ISSQN.Items.Add("55 - Isento")
            cmb_Tributacao_ISSQN.Items.Add("56 - Imune")
            cmb_Tributacao_ISSQN.Items.Add("57 - Exigibilidade suspensa por decisão judicial")
            cmb_Tributacao_ISSQN.Items.Add("58 - Imposto recolhido com valor fixo")
            cmb_Tributacao_ISSQN.Items.Add("61 - Imposto devido ao município, com obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("62 - Imposto devido ao município, sem obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("63 - Imposto recolhido pelo Regime Único de Arrecadação (Simples Nacional)")
            cmb_Tributacao_ISSQN.Items.Add("64 - Imposto devido fora do município")
            cmb_Tributacao_ISSQN.Items.Add("65 - Isento")
            cmb_Tributacao_ISSQN.Items.Add("66 - Imune")
            cmb_Tributacao_ISSQN.Items.Add("67 - Exigibilidade suspensa por decisão judicial")
            cmb_Tributacao_ISSQN.Items.Add("68 - Imposto recolhido com valor fixo")
            cmb_Tributacao_ISSQN.Items.Add("71 - Imposto devido ao município")
            cmb_Tributacao_ISSQN.Items.Add("72 - Não tributável")
        Else
            ' The codes in the two lists do not line up by position: index 2 is "53 - ..." in the
            ' first list but "57 - ..." here. Any selection kept by index has to account for which
            ' list was loaded.
            cmb_Tributacao_ISSQN.Items.Add("51 - Imposto devido no Município, com obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("52 - Imposto devido no Município, sem obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("57 - Imposto recolhido pelo regime único de arrecadação - ISSQN fixo")
            cmb_Tributacao_ISSQN.Items.Add("58 - Não tributável")
            cmb_Tributacao_ISSQN.Items.Add("59 - Imposto recolhido pelo regime único de arrecadação Simples Nacional")
            cmb_Tributacao_ISSQN.Items.Add("61 - Imposto devido no Município, com obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("62 - Imposto devido no Município, sem obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("63 - Imposto devido fora do Município, com obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("64 - Imposto devido fora do Município, sem obrigação de retenção na fonte")
            cmb_Tributacao_ISSQN.Items.Add("68 - Não tributável")
            cmb_Tributacao_ISSQN.Items.Add("69 - Imposto recolhido pelo regime único de arrecadação Simples Nacional")
            cmb_Tributacao_ISSQN.Items.Add("78 - Não tributável")
            cmb_Tributacao_ISSQN.Items.Add("79 - Imposto recolhido pelo regime único de arrecadação")
        End If
    End Sub

    ''' <summary>
    ''' Runs before FormClosed. It can cancel the close either through the Cancel answer or when
    ''' Verifica_ErrorProvider returns True.
    ''' </summary>
    Private Sub frm_CME_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Users without X_Alterar permission are never prompted and the error check is
            ' skipped, so the form always closes for them.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled btn_Editar is taken to mean the record may have unsaved changes. When
                ' it is enabled, no prompt appears and only the error check below runs.
                If Not btn_Editar.Enabled Then
                    ' DefaultButton3 makes Cancel the default button, so pressing Enter at this
                    ' prompt keeps the form open.
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' The error marks are cleared so the check below does not block the
                            ' close. The form is disposed here only when the close comes from the
                            ' MDI parent closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.Cancel
                            ' Exit Sub skips the error check, so Cancel always keeps the form
                            ' open, whatever the provider holds.
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Reached after Yes, after No, or when no prompt was shown. After Yes, errors left
                ' on the provider by Gravar keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each shortcut is compared against a key code held in the Cd_ variables and fires only when
    ''' Shift is not held. e.Shift is Boolean, so comparing it to 0 tests for False.
    ''' </summary>
    Private Sub frm_CME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' The event is left unhandled in every branch, so the key still reaches the
                ' focused control after the action runs.
                e.Handled = False
                Novo(0)
                ' Focus moves to the code field only when it is enabled, which depends on the
                ' button state Novo has just set.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' For users who may edit, a pending edit is offered for saving before the search
                ' opens. DefaultButton2 makes No the default at this prompt.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        ' The save is offered only when Verifica_Localizar, given txt_Codigo,
                        ' TBL_CME, CD_CME and 0, returns True. Otherwise the pending edit is left
                        ' as it is.
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_CME", "CD_CME", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                ' Declining clears the error marks, so the check below does not
                                ' stop the search because of the abandoned edit.
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' If errors remain on the provider, for example from a failed Gravar, the search
                ' is not opened.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' frm_Nome is set before the search form opens so that it holds this form's name
                ' while the search runs.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
                ' Localizar runs after Centra_Pesquisa returns, so it works with whatever the
                ' search left behind.
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' The focus is moved before Cancelar runs, so the Enabled check sees the controls
                ' as they were before the cancel.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table name and SEL_CME to Informacao_Tabelas.
                Informacao_Tabelas(Me, "TBL_CME", "SEL_CME")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing goes through FormClosing first, so the save prompt and the error check
                ' still apply to this shortcut.
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press reaching the form goes to Enter_Tab together with the form and the
            ' event arguments.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
