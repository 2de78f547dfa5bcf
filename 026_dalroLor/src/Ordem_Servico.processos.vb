' Builds the SQL text that copies staged service-order items into note-billing items, plus helpers
' that quote text, format numbers with a dot decimal separator, look up the tax classification,
' copy payments to generated notes and map an export type to its installment table and key column.
' GerarScriptSqlInserirDadosNotasFaturamentoItens fills a column-to-expression dictionary,
' formatting values through FormatarTexto and FormatarMoedaBrlToUsd, and hands it to
' GerarScriptSqlInsertPorSelect, which emits one INSERT ... SELECT. Values that are bare column
' names are read from each staging row; quoted or numeric values are constants repeated on every
' inserted row.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports nMivorio.Tools

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the script without running it; the tax classification, average cost and
    ''' configuration flag are fetched first because their values are written into the script as
    ''' literals.
    ''' </summary>
    Private Function GerarScriptSqlInserirDadosNotasFaturamentoItens(codigoLancamento As String, codigoItem As Integer, codigoNaturezaCme As String, descricaoNaturezaCme As String, codigoMaterial As String, gradeTributariaItem As DadosGradeTributariaItem) As String
        Dim dicionario As Dictionary(Of String, Object) = New Dictionary(Of String, Object)

        Dim tabelaOrigemSelect As String = "DBO.TMP_IMPORTAR_LANCAMENTOS"
        Dim tabelaDestinoInsert As String = "DBO.TBL_NOTAS_FATURAMENTO_ITENS"

        ' Comes back as Nothing when the CME code does not convert to a positive number, which
        ' later turns both IBS/CBS columns into NULL.
        Dim classificacaoTributaria As ClassificacaoTributaria = ObterClassificacaoTributaria(codigoNaturezaCme)

        ' The cost goes through FormatarMoedaBrlToUsd, so it must be convertible by CDbl.
        Dim custoMedio = _materialRepositorio.BuscarCustoMedioMaterial(codigoMaterial, Codigo_Empresa, Codigo_Filial)

        ' The flag is read for the current company and branch and only decides whether
        ' DS_INFO_ADICIONAL_NFE is added near the end.
        Dim statusInformacaoAdicional As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_IMPORTAR_OBS_ITEM_OS_PARA_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", $"CD_EMPRESA = {Codigo_Empresa} And CD_FILIAL = {Codigo_Filial}")


        ' Keys are padded with trailing spaces only for alignment and are trimmed when the column
        ' list is built; each key must be unique because Dictionary.Add throws on a duplicate.
        dicionario.Add("CD_LANCAMENTO                            ", FormatarTexto(codigoLancamento))
        dicionario.Add("CD_ITEM                                  ", codigoItem)
        ' A value that is a bare column name is emitted unquoted, so the SELECT copies that column
        ' from the matching staging row.
        dicionario.Add("CD_VENDEDOR                              ", "CD_VENDEDOR")
        dicionario.Add("CD_MATERIAL                              ", "CD_MATERIAL")
        dicionario.Add("CD_USUARIO                               ", Codigo_Usuario)
        dicionario.Add("CD_USUARIOAT                             ", Codigo_Usuario)
        dicionario.Add("CD_CME                                   ", FormatarTexto(codigoNaturezaCme))
        dicionario.Add("DS_CME                                   ", FormatarTexto(descricaoNaturezaCme))
        dicionario.Add("CD_ENTIDADE_VENDA_ORDEM                  ", "CD_ENTIDADE_VENDA_ORDEM")
        dicionario.Add("CD_TIPO_EMBALAGEM                        ", "CD_TIPO_EMBALAGEM")
        dicionario.Add("CD_LOTE                                  ", "CD_LOTE")
        dicionario.Add("NR_QUANTIDADE                            ", "NR_QUANTIDADE")
        ' Rates are emitted as numeric literals with four decimals and a dot, e.g. 18 becomes
        ' 18.0000.
        dicionario.Add("AL_ICMS                                  ", FormatarMoedaBrlToUsd(Aliquota_ICMS))
        dicionario.Add("Al_PIS                                   ", FormatarMoedaBrlToUsd(Al_PIS))
        dicionario.Add("Al_COFINS                                ", FormatarMoedaBrlToUsd(Al_COFINS))
        dicionario.Add("Al_ICMS_SUBST                            ", FormatarMoedaBrlToUsd(Aliquota_ICMS_ST))
        dicionario.Add("AL_MARGEM_SUBST                          ", FormatarMoedaBrlToUsd(Aliquota_Margem_ST))
        dicionario.Add("PR_REDUCAO                               ", FormatarMoedaBrlToUsd(Pr_Reducao_ICMS))
        dicionario.Add("AL_IPI                                   ", "AL_IPI")
        dicionario.Add("VL_UNITARIO                              ", "VL_UNITARIO")
        dicionario.Add("VL_TOTAL                                 ", "VL_TOTAL")
        dicionario.Add("DS_MATERIAL                              ", "DS_MATERIAL")
        ' The destination column VL_DESCONTO_ITEM takes its value from the staging column
        ' VL_DESCONTO, whose name differs.
        dicionario.Add("VL_DESCONTO_ITEM                         ", "VL_DESCONTO")
        dicionario.Add("PR_DESCONTO                              ", "PR_DESCONTO")
        dicionario.Add("DS_UNIDADE                               ", "DS_UNIDADE")
        dicionario.Add("PR_COMISSAO                              ", "PR_COMISSAO")
        dicionario.Add("X_PROMOCAO                               ", "X_PROMOCAO")
        dicionario.Add("CD_NOME_PROMOCAO                         ", "CD_NOME_PROMOCAO")
        dicionario.Add("DT_INICIO_PROMOCAO                       ", "DT_INICIO_PROMOCAO")
        dicionario.Add("DT_FIM_PROMOCAO                          ", "DT_FIM_PROMOCAO")
        ' GETDATE() is emitted as text, so the database server supplies the timestamp when the
        ' insert runs.
        dicionario.Add("DT_ATUALIZACAO                           ", "GETDATE()")
        dicionario.Add("VL_UNITARIO_MOEDA                        ", "VL_UNITARIO_MOEDA")
        dicionario.Add("VL_TOTAL_MOEDA                           ", "VL_TOTAL_MOEDA")
        dicionario.Add("CD_OBRA                                  ", "CD_OBRA")
        dicionario.Add("CD_ID_ORDEM                              ", "CD_ID_ORDEM")
        ' With no tax grade for the item, the reduction falls back to 0 and is written as 0.0000.
        dicionario.Add("PR_REDUCAO_ST                            ", FormatarMoedaBrlToUsd(If(gradeTributariaItem?.PercentualReducaoIcmsSt, 0)))
        dicionario.Add("VL_CUSTO_MEDIO                           ", FormatarMoedaBrlToUsd(custoMedio))
        dicionario.Add("NR_ALTURA                                ", "NR_ALTURA")
        dicionario.Add("NR_COMPRIMENTO                           ", "NR_COMPRIMENTO")
        dicionario.Add("NR_ESPESSURA                             ", "NR_ESPESSURA")
        dicionario.Add("NR_LARGURA                               ", "NR_LARGURA")
        dicionario.Add("NR_QUANTIDADE_METRAGEM                   ", "NR_QUANTIDADE_METRAGEM")
        dicionario.Add("NR_INDICE_PESO                           ", "NR_INDICE_PESO")
        dicionario.Add("NR_CORTE                                 ", "NR_CORTE")
        dicionario.Add("NR_DENSIDADE                             ", "NR_DENSIDADE")
        ' When no classification was found, the null-conditional yields Nothing and FormatarTexto
        ' writes NULL.
        dicionario.Add("CD_CST_IBS_CBS                           ", FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs))
        dicionario.Add("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS      ", FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria))

        ' The item observation goes to the additional information only when the configuration
        ' read above asks for it; the warehouse is always copied.
        If statusInformacaoAdicional Then
            dicionario.Add("DS_INFO_ADICIONAL_NFE                    ", "DS_OBS")
        End If

        dicionario.Add("CD_ALMOXARIFADO                          ", "CD_ALMOXARIFADO")

        ' Only staging rows for the current user and this item are copied, one destination row per
        ' matching source row.
        Return GerarScriptSqlInsertPorSelect(dicionario, tabelaOrigemSelect, tabelaDestinoInsert, $"CD_USUARIO = {Codigo_Usuario} AND CD_ITEM = {codigoItem}")
    End Function

    Private Function GerarScriptSqlInsertPorSelect(campos As Dictionary(Of String, Object), tabelaOrigemSelect As String, tabelaDestinoInsert As String, condicionalWhere As String) As String
        ' Placeholder order differs from argument order: {2} is the source table and {3} the value
        ' list.
        Dim formatoSqlInsert As String = "INSERT INTO {0} ({1}) SELECT {3} FROM {2} WHERE {4}"
        ' Keys and Values of a Dictionary enumerate in the same order, so each trimmed column name
        ' lines up with its expression.
        Return String.Format(formatoSqlInsert, tabelaDestinoInsert, String.Join(", ", campos.Keys.Select(Of String)(Function(key) key.TrimEnd())), tabelaOrigemSelect, String.Join(", ", campos.Values), condicionalWhere)
    End Function

    Private Function ObterClassificacaoTributaria(codigoNaturezaCme As String) As ClassificacaoTributaria
        ' For example, a code of "0" returns Nothing without calling the service.
        If codigoNaturezaCme.ToInt() <= 0 Then Return Nothing
        Return _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt())
    End Function

    Private Function FormatarMoedaBrlToUsd(valor As String) As String
        ' CDbl parses with the current culture and Format prints with it, then any comma becomes a
        ' dot; under a comma-decimal culture "12,5" becomes 12,5000 and then 12.5000.
        Return Replace(Format(CDbl(valor), "0.0000"), ",", ".")
    End Function

    Private Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String
        ' Text is wrapped in single quotes with embedded quotes doubled, e.g. D'agua becomes
        ' 'D''agua'.
        If String.IsNullOrWhiteSpace(valorEntrada) Then
            If valorPadrao <> Nothing Then
                Return String.Format("'{0}'", Replace(valorPadrao, "'", "''"))
            Else
                ' Returned unquoted so the database stores a real NULL instead of the word.
                Return "NULL"
            End If
        Else
            Return String.Format("'{0}'", Replace(valorEntrada, "'", "''"))
        End If
    End Function

    Private Sub CopiarPagamentosNotaVendaGerada(codigoNota As Integer)

        ' The service is bound to the service-order origin and to the code currently shown in
        ' txt_Codigo.
        Dim _pagamentoLancamentoServico As Negocios.Faturamento.PagamentoLancamentoServico = New Negocios.Faturamento.PagamentoLancamentoServico(Entities.Faturamento.OrigemPagamento.OrdemServico, Entities.Faturamento.Enumeradores.TipoPagamento.Pagar, txt_Codigo.Text)

        ' When a searched note exists and differs from the new one, payments are copied to both
        ' notes; otherwise only to codigoNota.
        If Codigo_Pesquisado > 0 AndAlso (codigoNota <> Codigo_Pesquisado) Then
            _pagamentoLancamentoServico.CopiarPagamentos(Entities.Faturamento.OrigemPagamento.Faturamento, codigoNota, False)
            ' Fix drops any fractional part before CInt, so 12.9 becomes 12 rather than being
            ' rounded to 13.
            _pagamentoLancamentoServico.CopiarPagamentos(Entities.Faturamento.OrigemPagamento.Faturamento, CInt(Fix(Codigo_Pesquisado)), False)
        Else
            _pagamentoLancamentoServico.CopiarPagamentos(Entities.Faturamento.OrigemPagamento.Faturamento, codigoNota, False)
        End If
    End Sub

    ''' <summary>
    ''' Obtém o nome da tabela-filha de acordo com o tipo de exportação. Isso se deve ao fato de que há uma diferença significativa dos campos relacionados as parcelas entre cada lançamento.
    ''' </summary>
    ''' <param name="tipoExportacao"></param>
    ''' <returns><see cref="Orçamento"/> para orçamentos, <see cref="Pedido"/> para pedidos ou <see cref="NotaFaturamento"/> para notas de faturamento</returns>
    Private Function ObterTabelaExportacaoParcela(tipoExportacao As TipoExportacao) As String

        ' Each supported type maps to its own installment table; any other value throws instead of
        ' producing a name.
        Select Case tipoExportacao
            Case TipoExportacao.Orcamento
                Return "TBL_ORCAMENTOS_PARCELAS"
            Case TipoExportacao.Pedido
                Return "TBL_PEDIDOS_PARCELAS"
            Case TipoExportacao.NotaFaturamento
                Return "TBL_NOTAS_FATURAMENTO_PARCELAS"
            Case Else
                Throw New Exception("Tipo de exportação de parcelas inválido!")
        End Select

    End Function

    ''' <summary>
    ''' Obtém o nome da coluna do cabeçalho do lançamento de acordo com o tipo de exportação. Isso se deve ao fato das parcelas são tratadas como <b>tabelas-filhas</b> do cabeçalho, sendo este último tratado atráves de triggers para gerar os títulos de acordo com as condições de pagamento.
    ''' </summary>
    ''' <param name="tipoExportacao"></param>
    ''' <returns><see cref="Orçamento"/> para orçamentos, <see cref="Pedido"/> para pedidos ou <see cref="NotaFaturamento"/> para notas de faturamento</returns>
    Private Function ObterCampoExportacaoParcela(tipoExportacao As TipoExportacao) As String

        ' The returned column must match the table from ObterTabelaExportacaoParcela for the same
        ' type; both methods list the same three cases and throw the same exception otherwise.
        Select Case tipoExportacao
            Case TipoExportacao.Orcamento
                Return "CD_ORCAMENTO"
            Case TipoExportacao.Pedido
                Return "CD_PEDIDO"
            Case TipoExportacao.NotaFaturamento
                Return "CD_LANCAMENTO"
            Case Else
                Throw New Exception("Tipo de exportação de parcelas inválido!")
        End Select

    End Function

End Class
