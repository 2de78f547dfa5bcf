' Writes one imported communication-service document into the database as raw SQL text.
' InserirNotaOutras inserts the header row from the parsed XML model and the form's text boxes,
' and returns whatever _repositorioBase.Inserir returns. InserirItemNotaCompra and
' InserirParcelaNotaCompra each take an entry code from the caller and insert one item row or one
' installment row. The item method also runs a tax stored procedure after its insert. All three
' share _repositorioBase, Codigo_Usuario for both user columns, and the TextoSql and CodigoSql
' helpers that turn values into SQL literals.
Imports System.Text
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Extensions
Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Inserts one item row, then runs SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA for it. It first
    ''' reads the product description and derives the converted quantity, converted unit price and
    ''' discount percentage. It then picks the accounting account and builds one INSERT whose values
    ''' follow the column list in the same order.
    ''' </summary>
    Private Sub InserirItemNotaCompra(codigoNota As Integer, codigoItem As Integer, codigoProduto As Integer, itemModel As NFComItensImportarModel, usarContaContabilCadastroProduto As Boolean)

        AtualizarStatusProcessamento("Aguarde... Buscando Descrição do Produto.")

        ' Reads DS_MATERIAL from TBL_MATERIAIS for this product code, passing the current method
        ' name and the form name as the first two arguments.
        Dim descricaoProduto As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & codigoProduto, "", "")
        ' Quotes are removed rather than doubled, because the description is placed inside single
        ' quotes in the VALUES list without going through TextoSql.
        descricaoProduto = descricaoProduto.Replace("'", "")

        ' If the conversion unit code is not numeric, the bare text NULL is used, and it is
        ' written unquoted into the statement.
        Dim codigoUnidadeMedidaConversao = If(IsNumeric(itemModel.CodigoUnidadeConversao), itemModel.CodigoUnidadeConversao, "NULL")

        ' Example: 10 units billed with a conversion factor of 12 gives 120 converted units.
        Dim numeroQuantidadeConvertida = (itemModel.XmlItem.QuantidadeFaturada * itemModel.NumeroFatorConversao)

        ' Example: a unit price of 6 with a factor of 12 gives 0.5. A factor of zero or less gives
        ' 0, which avoids dividing by zero.
        Dim numeroValorConvertido = If(itemModel.NumeroFatorConversao > 0, (itemModel.XmlItem.ValorUnitario / itemModel.NumeroFatorConversao), 0)

        ' Example: a discount of 5 on a total of 50 gives 10 percent. A zero total gives 0 instead
        ' of a division error.
        Dim percentualDesconto As Decimal = If(itemModel.XmlItem.ValorTotal <> 0, ((itemModel.XmlItem.ValorDesconto / itemModel.XmlItem.ValorTotal) * 100), 0)

        Dim codigoContaContabil As String = Nothing

        ' When the flag is set, the product's expense account is used if the product exists and
        ' has one. Otherwise codigoContaContabil stays Nothing and the fallback below applies.
        If usarContaContabilCadastroProduto Then

            Dim produto = _contexto.BuscarTodosRegistros(Of Tabelas.Material)(Function(x) x.Codigo = codigoProduto).FirstOrDefault()

            Dim codigoContaContabilDespesa = produto?.CodigoContaContabilDespesa

            If codigoContaContabilDespesa.HasValue Then
                codigoContaContabil = CStr(codigoContaContabilDespesa.Value)
            End If

        End If

        ' Fallback uses the form's account box. For example, "123" becomes 123, while empty text
        ' or text that does not parse, such as "12a", becomes NULL.
        If codigoContaContabil Is Nothing Then

            If String.IsNullOrEmpty(txt_Conta_Contabil.Text) Then
                codigoContaContabil = "NULL"
            Else
                codigoContaContabil = CodigoSql(txt_Conta_Contabil.Text)
            End If

        End If

        ' Each values line below matches the column line at the same position, so adding or moving
        ' a column means editing both lists in step.
        Dim sql As New StringBuilder

        sql.AppendLine("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ( ")
        sql.AppendLine("    CD_ENTRADA, CD_ITEM, CD_MATERIAL, ")
        sql.AppendLine("    CD_CME, DS_CME, CD_USUARIO, ")
        sql.AppendLine("    CD_USUARIOAT, DS_MATERIAL, CD_UNIDADE_CONVERSAO, ")
        sql.AppendLine("    DS_UNIDADE, DS_CFOP, CD_SITTRIBUTARIA, NR_QUANTIDADE, ")
        sql.AppendLine("    VL_UNITARIO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, ")
        sql.AppendLine("    VL_CUSTO_COMPRA, VL_TOTAL, AL_ICMS, ")
        sql.AppendLine("    AL_PIS, AL_COFINS, PR_REDUCAO, VL_ICMS, ")
        sql.AppendLine("    VL_BASE_ICMS, VL_PIS, VL_BASE_PIS, ")
        sql.AppendLine("    VL_COFINS, VL_BASE_COFINS, PR_DESCONTO, ")
        sql.AppendLine("    VL_DESCONTO_ITEM, DT_CADASTRO, DT_ATUALIZACAO, ")
        sql.AppendLine("    PR_FCP, VL_FCP_ICMS, BASE_FCP_UF_DEST, ")
        sql.AppendLine("    BASE_ICMS_UF_DEST, VL_FCP_UF_DEST, VL_ICMS_UF_DEST, ")
        sql.AppendLine("    VL_ICMS_UF_REMET, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, ")
        sql.AppendLine("    VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, ")
        sql.AppendLine("    VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, AL_IBS_ESTADUAL, ")
        sql.AppendLine("    VL_BASE_CBS, VL_CBS, AL_CBS, ")
        sql.AppendLine("    AL_REDUCAO_CBS, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_IBS_ESTADUAL, ")
        sql.AppendLine("    AL_EFETIVA_CBS, AL_EFETIVA_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, ")
        sql.AppendLine("    VL_BASE_FUST, VL_FUST, AL_FUST, ")
        sql.AppendLine("    VL_BASE_FUNTTEL, VL_FUNTTEL, AL_FUNTTEL, ")
        sql.AppendLine("    CD_CONTA_CONTABIL ")
        sql.AppendLine(") VALUES ( ")
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", codigoNota, codigoItem, codigoProduto))
        sql.AppendLine(String.Format("    {0}, '{1}', {2}, ", itemModel.CodigoNatureza, TextoSql(itemModel.DescricaoNatureza), Codigo_Usuario))
        sql.AppendLine(String.Format("    {0}, '{1}', {2}, ", Codigo_Usuario, descricaoProduto, codigoUnidadeMedidaConversao))
        ' CD_SITTRIBUTARIA always receives the literal 'T'.
        sql.AppendLine(String.Format("    '{0}', '{1}', 'T', {2}, ", TextoSql(itemModel.DescricaoUnidadeMedida), TextoSql(itemModel.XmlItem.CFOP), itemModel.XmlItem.QuantidadeFaturada.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.ValorUnitario.FormatarValorBanco(), numeroQuantidadeConvertida.FormatarValorBanco(), numeroValorConvertido.FormatarValorBanco()))
        ' VL_CUSTO_COMPRA receives the same XML unit price as VL_UNITARIO.
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.ValorUnitario.FormatarValorBanco(), itemModel.XmlItem.ValorTotal.FormatarValorBanco(), itemModel.AliquotaICMS.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, {3}, ", itemModel.AliquotaPIS.FormatarValorBanco(), itemModel.AliquotaCOFINS.FormatarValorBanco(), itemModel.AliquotaReducaoICMS.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorICMS.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.ValorBaseCalculoICMS.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorPIS.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorBaseCalculoPIS.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.ValorCOFINS.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorBaseCalculoCOFINS.FormatarValorBanco(), percentualDesconto.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, GETDATE(), GETDATE(), ", itemModel.XmlItem.ValorDesconto.FormatarValorBanco()))
        ' BASE_FCP_UF_DEST here and BASE_ICMS_UF_DEST on the next line both come from
        ' ValorBaseCalculoICMSUfDestino.
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.AliquotaFCP.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorFCP.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorBaseCalculoICMSUfDestino.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.ValorBaseCalculoICMSUfDestino.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorFCPUfDestino.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorICMSUfDestino.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, '{1}', '{2}', ", itemModel.XmlItem.Impostos.ValorICMSUfEmissao.FormatarValorBanco(), TextoSql(itemModel.XmlItem.Impostos.CodigoSituacaoTributariaIBSCBS), TextoSql(itemModel.XmlItem.Impostos.ClassificacaoTributariaIBSCBS)))
        ' One IBS/CBS base value fills the municipal IBS, state IBS and CBS base columns.
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.ValorBaseCalculoIBSCBS.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorIBSMunicipal.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaIBSMunicipal.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.ValorBaseCalculoIBSCBS.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorIBSEstadual.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaIBSEstadual.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.ValorBaseCalculoIBSCBS.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorCBS.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaCBS.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.AliquotaReducaoCBS.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaReducaoIBSMunicipal.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaReducaoIBSEstadual.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.AliquotaEfetivaCBS.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaEfetivaIBSMunicipal.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaEfetivaIBSEstadual.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.ValorBaseCalculoFUST.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorFUST.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaFUST.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", itemModel.XmlItem.Impostos.ValorBaseCalculoFUNTTEL.FormatarValorBanco(), itemModel.XmlItem.Impostos.ValorFUNTTEL.FormatarValorBanco(), itemModel.XmlItem.Impostos.AliquotaFUNTTEL.FormatarValorBanco()))
        ' The account is either a parsed number or NULL, so it is written without quotes.
        sql.AppendLine(String.Format("    {0} ", codigoContaContabil))
        sql.AppendLine(")")

        _repositorioBase.ExecutarComando(sql.ToString())

        'executar procedure que calcula impostos

        _repositorioBase.ExecutarComando($"SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA {codigoNota},{codigoItem},{itemModel.CodigoNatureza},{codigoProduto}")


    End Sub

    ''' <summary>
    ''' Inserts one installment row. The codigoItem argument is stored as NR_PARCELA, and
    ''' codigoLancamento is stored as CD_ENTRADA.
    ''' </summary>
    Private Sub InserirParcelaNotaCompra(codigoLancamento As Integer, codigoItem As Integer, dataVencimento As Date, valorParcela As Decimal)

        Dim sql As New StringBuilder

        sql.AppendLine("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (")
        sql.AppendLine("    CD_ENTRADA, CD_USUARIO, CD_USUARIOAT, ")
        sql.AppendLine("    NR_PARCELA, DT_ATUALIZACAO, DT_VENCIMENTO, ")
        sql.AppendLine("    VL_PARCELA ")
        sql.AppendLine(") VALUES ( ")
        sql.AppendLine(String.Format("   {0}, {1}, {2}, ", codigoLancamento, Codigo_Usuario, Codigo_Usuario))
        sql.AppendLine(String.Format("   {0}, GETDATE(), {1}, ", codigoItem, FormatStandardDateTime(dataVencimento)))
        sql.AppendLine(String.Format("   {0} ", valorParcela.FormatarValorBanco()))
        sql.AppendLine(")")

        _repositorioBase.ExecutarComando(sql.ToString())

    End Sub

    ''' <summary>
    ''' Inserts the document header row. Literal values come from the XML model, and coded fields
    ''' come from the form's text boxes after they are turned into numbers or NULL. The method
    ''' returns the result of _repositorioBase.Inserir.
    ''' </summary>
    Private Function InserirNotaOutras(cdEmpresaXml As Integer, cdFilialXml As Integer, dataEntrada As String, nfcomModel As NFComImportarModel) As Integer

        ' The observation, purchase order and accounting-table boxes pass their text through as-is
        ' only when IsNumeric accepts it. Otherwise the column gets NULL.
        Dim codigoObservacoes = If(IsNumeric(txt_OBSSped.Text), txt_OBSSped.Text, "NULL")

        Dim codigoOrdemCompra = If(IsNumeric(txt_Ordem_Compra.Text), txt_Ordem_Compra.Text, "NULL")

        Dim codigoTabelaContabil = If(IsNumeric(txtTabelaContabil.Text), txtTabelaContabil.Text, "NULL")

        Dim observacaoDocumento As String

        ' The interpolated string spans several source lines, so the stored text also contains the
        ' indentation of the second and third lines, besides the vbNewLine breaks.
        observacaoDocumento = $"IMPORTADO XML NFCOM {nfcomModel.Xml.Observacao} {vbNewLine}
            Número do Documento: {nfcomModel.Xml.NumeroDocumento} {vbNewLine}
            Chave NFCom: {nfcomModel.Xml.ChaveAcesso}"

        Dim horaEntrada = ObterDataHora(dataEntrada)

        Dim sql As New StringBuilder

        sql.AppendLine("INSERT INTO TBL_NOTAS_EMITIDAS ( ")
        sql.AppendLine("    CD_FILIAL, CD_EMPRESA, CD_STATUS, ")
        sql.AppendLine("    CD_ENTIDADE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, ")
        sql.AppendLine("    CD_TIPODOCUMENTO, CD_SERIE_NF, DT_HORA_LCTO, ")
        sql.AppendLine("    CD_MENSAGEM, NR_ORDEM_COMPRA, CD_SINTEGRA, ")
        sql.AppendLine("    CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_SAIDA, ")
        sql.AppendLine("    HR_SAIDA, DT_CADASTRO, DT_ATUALIZACAO, DT_LANCAMENTO, ")
        sql.AppendLine("    DS_ESPECIE, DS_OBS, NR_DOCUMENTO, ")
        sql.AppendLine("    NR_CHAVE_NFE, CD_FRETE, CD_ORIGEM_DADOS, ")
        sql.AppendLine("    CD_TABELA_CONTABIL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, ")
        sql.AppendLine("    VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, VL_CBS, ")
        sql.AppendLine("    VL_FUST, VL_FUNTTEL ")
        sql.AppendLine(") VALUES ( ")
        ' CD_STATUS is always 2.
        sql.AppendLine(String.Format("    {0}, {1}, 2, ", cdFilialXml, cdEmpresaXml))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", nfcomModel.CodigoFornecedor, CodigoSql(txt_Carteira.Text), CodigoSql(txt_FrPagto.Text)))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", CodigoSql(txt_TipoDoc.Text), CodigoSql(txt_SerieNF.Text), FormatStandardDateTime(horaEntrada)))
        sql.AppendLine(String.Format("    {0}, {1}, 62, ", codigoObservacoes, codigoOrdemCompra))
        ' DT_EMISSAO and DT_SAIDA both take the XML emission date. On the next line, HR_SAIDA,
        ' DT_CADASTRO and DT_ATUALIZACAO take the server's GETDATE, while DT_LANCAMENTO takes the
        ' emission date.
        sql.AppendLine(String.Format("    {0}, {1}, {2}, {3}, ", Codigo_Usuario, Codigo_Usuario, FormatStandardDateTime(nfcomModel.Xml.DataEmissao), FormatStandardDateTime(nfcomModel.Xml.DataEmissao)))
        sql.AppendLine(String.Format("    GETDATE(), GETDATE(), GETDATE(), {0}, ", FormatStandardDateTime(nfcomModel.Xml.DataEmissao)))
        ' Quotes in the observation are doubled inline, which does the same as TextoSql.
        sql.AppendLine(String.Format("    'NFCOM', '{0}', '{1}',", observacaoDocumento.Replace("'", "''"), TextoSql(nfcomModel.Xml.NumeroDocumento)))
        ' CD_FRETE is always 9 and CD_ORIGEM_DADOS is always 2.
        sql.AppendLine(String.Format("    '{0}', 9, {1}, ", TextoSql(nfcomModel.Xml.ChaveAcesso), 2))
        ' As in the item rows, the single IBS/CBS total base fills all three base columns.
        sql.AppendLine(String.Format("    {0}, {1}, {2}, ", codigoTabelaContabil, nfcomModel.Xml.Total.ValorBaseCalculoIBSCBS.FormatarValorBanco(), nfcomModel.Xml.Total.ValorIBSMunicipal.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1}, {2}, {3}, ", nfcomModel.Xml.Total.ValorBaseCalculoIBSCBS.FormatarValorBanco(), nfcomModel.Xml.Total.ValorIBSEstadual.FormatarValorBanco(), nfcomModel.Xml.Total.ValorBaseCalculoIBSCBS.FormatarValorBanco(), nfcomModel.Xml.Total.ValorCBS.FormatarValorBanco()))
        sql.AppendLine(String.Format("    {0}, {1} ", nfcomModel.Xml.Total.ValorFUST.FormatarValorBanco(), nfcomModel.Xml.Total.ValorFUNTTEL.FormatarValorBanco()))
        sql.AppendLine(")")

        Return _repositorioBase.Inserir(sql.ToString())

    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal. For example, O'Neil
    ''' becomes O''Neil. Nothing converts to an empty string.
    ''' </summary>
    Private Shared Function TextoSql(valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns the parsed number as text, or NULL when parsing fails. For example, " 007 " gives 7.
    ''' Empty text, letters, or a value beyond the Long range give NULL.
    ''' </summary>
    Private Shared Function CodigoSql(texto As String) As String
        Dim valor As Long
        Return If(Long.TryParse(texto, valor), CStr(valor), "NULL")
    End Function

End Class
