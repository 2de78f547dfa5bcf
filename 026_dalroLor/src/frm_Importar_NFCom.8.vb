' Builds and runs the SQL INSERT statements that save an imported NFCom. These cover note items,
' units of measure, materials, material–supplier links, staging rows in temporary tables, and
' payable or receivable title headers with their installments. Each method assembles one statement
' as text in a StringBuilder, embeds values by interpolation or concatenation, and sends it
' through _repositorioBase.ExecutarComando; none returns a value. Text values have their single
' quotes doubled or removed, and decimals are rendered with FormatarValorBanco. Several methods
' depend on rows written earlier: the item insert reads the material's description from
' TBL_MATERIAIS, and the title headers copy columns from an existing note or entry.
Imports System.Text
Imports System.Xml
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Utilitarios.Extensions

Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

#Region "Inclusão Tabelas"
    ''' <summary>
    ''' Writes one row to TBL_NOTAS_EMITIDAS_ITENS for an XML item on note codigoNota at position
    ''' codigoItem. It then runs SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS for the same note, item, nature
    ''' and material, so the insert has to come first. The material must already exist in
    ''' TBL_MATERIAIS, because its description is read from there rather than from the XML.
    ''' </summary>
    Private Sub InserirItemNotaOutras(codigoNota As Integer, codigoItem As Integer, codigoProduto As Integer, itemModel As NFComItensImportarModel)
        AtualizarStatusProcessamento("Aguarde... Buscando Descrição do Produto.")

        ' Looks up the registered material's description by its code. Apostrophes are then
        ' stripped rather than doubled, so the text can be placed between quotes in the statement
        ' without further escaping.
        Dim descricaoProduto As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & codigoProduto, "", "")
        descricaoProduto = descricaoProduto.Replace("'", "")

        ' A non-numeric unit-conversion code becomes the bare SQL literal NULL, unquoted, so the
        ' column is left empty instead of receiving text.
        Dim codigoUnidadeConversao As String = If(IsNumeric(itemModel.CodigoUnidadeConversao), itemModel.CodigoUnidadeConversao, "NULL")
        ' Converts the invoiced quantity into the material's unit. For example, 10 units with a
        ' factor of 12 give 120. A factor of 0 gives a converted quantity of 0.
        Dim quantidadeConvertida As Decimal = (itemModel.XmlItem.QuantidadeFaturada * itemModel.NumeroFatorConversao)
        ' Divides the unit price by the same factor, so the line total is preserved. For example,
        ' price 24 with factor 12 gives 2, and 120 × 2 = 240 = 10 × 24. A factor of zero or below
        ' stores 0 and avoids a division by zero.
        Dim valorUnitarioConvertido As Decimal = If(itemModel.NumeroFatorConversao > 0, itemModel.XmlItem.ValorUnitario / itemModel.NumeroFatorConversao, 0)
        ' Discount as a percentage of the item total. For example, a discount of 15 on a total of
        ' 300 gives 5. A zero total stores 0 instead of dividing by zero.
        Dim percentualDesconto As Decimal = If(itemModel.XmlItem.ValorTotal <> 0, ((itemModel.XmlItem.ValorDesconto / itemModel.XmlItem.ValorTotal) * 100), 0)

        Dim querySql As New StringBuilder()
        ' The column list and the VALUES list are matched by position only. Adding or removing a
        ' column means editing both lists at the same place, or values shift into the wrong
        ' columns.
        querySql.AppendLine("INSERT INTO TBL_NOTAS_EMITIDAS_ITENS ( ")
        querySql.AppendLine("    CD_NOTA, CD_ITEM, CD_MATERIAL, ")
        querySql.AppendLine("    CD_CME, DS_CME, CD_USUARIO, CD_VENDEDOR, ")
        querySql.AppendLine("    CD_USUARIOAT, DS_MATERIAL, CD_UNIDADE_CONVERSAO, ")
        querySql.AppendLine("    DS_UNIDADE, DS_CFOP, NR_QUANTIDADE, ")
        querySql.AppendLine("    VL_UNITARIO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, ")
        querySql.AppendLine("    VL_TOTAL, AL_ICMS, AL_PIS, ")
        querySql.AppendLine("    AL_COFINS, PR_REDUCAO, VL_ICMS, ")
        querySql.AppendLine("    VL_BASE_ICMS, VL_PIS, VL_BASE_PIS, ")
        querySql.AppendLine("    VL_COFINS, VL_BASE_COFINS, PR_DESCONTO, ")
        querySql.AppendLine("    VL_DESCONTO_ITEM, DT_CADASTRO, DT_ATUALIZACAO, ")
        querySql.AppendLine("    AL_FCP, VL_FCP_ICMS, VL_BC_ICMS_UF_DEST, VL_ICMS_UF_DEST, ")
        querySql.AppendLine("    VL_ICMS_UF_REMET, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, ")
        querySql.AppendLine("    VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, ")
        querySql.AppendLine("    VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, AL_IBS_ESTADUAL, ")
        querySql.AppendLine("    VL_BASE_CBS, VL_CBS, AL_CBS, ")
        querySql.AppendLine("    AL_REDUCAO_CBS, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_IBS_ESTADUAL, ")
        querySql.AppendLine("    AL_EFETIVA_CBS, AL_EFETIVA_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, ")
        querySql.AppendLine("    VL_BASE_FUST, VL_FUST, AL_FUST, ")
        querySql.AppendLine("    VL_BASE_FUNTTEL, VL_FUNTTEL, AL_FUNTTEL ")
        querySql.AppendLine(") VALUES ( ")
        querySql.AppendLine($"    {codigoNota}, {codigoItem}, {codigoProduto}, ")
        ' The nature description is quoted with apostrophes doubled. CD_VENDEDOR receives
        ' _codigoEntidadeFilial, and CD_USUARIO, like CD_USUARIOAT on the next line, receives the
        ' logged-in user.
        querySql.AppendLine($"    {itemModel.CodigoNatureza}, '{Replace(itemModel.DescricaoNatureza, "'", "''")}', {Variaveis.Codigo_Usuario}, {_codigoEntidadeFilial}, ")
        querySql.AppendLine($"    {Variaveis.Codigo_Usuario}, '{descricaoProduto}', {codigoUnidadeConversao}, ")
        ' Unit and CFOP come as text and are quoted. The quantity stored here is the original
        ' invoiced quantity, not the converted one.
        querySql.AppendLine($"    '{Replace(itemModel.DescricaoUnidadeMedida, "'", "''")}', '{Replace(itemModel.XmlItem.CFOP, "'", "''")}', {itemModel.XmlItem.QuantidadeFaturada.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.ValorUnitario.FormatarValorBanco()}, {quantidadeConvertida.FormatarValorBanco()}, {valorUnitarioConvertido.FormatarValorBanco()}, ")
        ' ICMS, PIS and COFINS rates come from the model itself. The ICMS, PIS and COFINS amounts
        ' and bases on the following lines come from the XML item's Impostos.
        querySql.AppendLine($"    {itemModel.XmlItem.ValorTotal.FormatarValorBanco()}, {itemModel.AliquotaICMS.FormatarValorBanco()}, {itemModel.AliquotaPIS.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.AliquotaCOFINS.FormatarValorBanco()}, {itemModel.AliquotaReducaoICMS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorICMS.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.ValorBaseCalculoICMS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorPIS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorBaseCalculoPIS.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.ValorCOFINS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorBaseCalculoCOFINS.FormatarValorBanco()}, {percentualDesconto.FormatarValorBanco()}, ")
        ' Both the registration and update dates use the database server's clock through GETDATE,
        ' not the client's.
        querySql.AppendLine($"    {itemModel.XmlItem.ValorDesconto.FormatarValorBanco()}, GETDATE(), GETDATE(), ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.AliquotaFCP.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorFCP.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorBaseCalculoICMSUfDestino.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorICMSUfDestino.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.ValorICMSUfEmissao.FormatarValorBanco()}, '{Replace(itemModel.XmlItem.Impostos.CodigoSituacaoTributariaIBSCBS, "'", "''")}', '{Replace(itemModel.XmlItem.Impostos.ClassificacaoTributariaIBSCBS, "'", "''")}', ")
        ' The same ValorBaseCalculoIBSCBS value fills the base of municipal IBS here, of state IBS
        ' on the next line and of CBS after that.
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.ValorBaseCalculoIBSCBS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorIBSMunicipal.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaIBSMunicipal.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.ValorBaseCalculoIBSCBS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorIBSEstadual.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaIBSEstadual.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.ValorBaseCalculoIBSCBS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorCBS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaCBS.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.AliquotaReducaoCBS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaReducaoIBSMunicipal.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaReducaoIBSEstadual.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.AliquotaEfetivaCBS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaEfetivaIBSMunicipal.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaEfetivaIBSEstadual.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.ValorBaseCalculoFUST.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorFUST.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaFUST.FormatarValorBanco()}, ")
        querySql.AppendLine($"    {itemModel.XmlItem.Impostos.ValorBaseCalculoFUNTTEL.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.ValorFUNTTEL.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaFUNTTEL.FormatarValorBanco()} ")
        querySql.AppendLine(")")

        _repositorioBase.ExecutarComando(querySql.ToString())
        ' Arguments are concatenated unquoted in the order note, item, nature, material. The
        ' procedure recalculates from the row just inserted, so both commands must run in this
        ' order.
        _repositorioBase.ExecutarComando("SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS " & codigoNota & "," & codigoItem & "," & itemModel.CodigoNatureza & "," & codigoProduto)
    End Sub

    ''' <summary>
    ''' Registers a unit of measure under the caller-supplied code, named after the item's unit
    ''' description.
    ''' </summary>
    Private Sub InserirMaterialUnidade(codigoUnidade As Integer, itemModel As NFComItensImportarModel)
        AtualizarStatusProcessamento("Aguarde... Gravando Unidade.")

        Dim querySql As New StringBuilder()
        querySql.AppendLine("INSERT INTO TBL_MATERIAIS_UNIDADE (")
        querySql.AppendLine("    CD_UNIDADE, CD_USUARIO, CD_USUARIOAT, ")
        querySql.AppendLine("    DS_UNIDADE, DS_ABREVIATURA, DS_OBS ")
        querySql.AppendLine(") VALUES ( ")
        querySql.AppendLine($"   {codigoUnidade}, {Variaveis.Codigo_Usuario}, {Variaveis.Codigo_Usuario}, ")
        ' Mid truncates the description to its first 30 characters and the abbreviation to its
        ' first 3; for example, "CAIXA" becomes "CAI". Apostrophes are removed after truncation,
        ' so stored text can be shorter than those limits.
        querySql.AppendLine($"   '{Replace(Mid(itemModel.DescricaoUnidadeMedida, 1, 30), "'", "")}', '{Replace(Mid(itemModel.DescricaoUnidadeMedida, 1, 3), "'", "")}', 'Cadastro Automático Importacao XML NFCom' ")
        querySql.AppendLine(")")

        _repositorioBase.ExecutarComando(querySql.ToString())
    End Sub

    ''' <summary>
    ''' Creates a material record using codigoProduto as both CD_MATERIAL and CD_REFERENCIA, linked
    ''' to the supplier and to the given unit code. codigoProduto is a string inserted unquoted, so
    ''' it has to hold a numeric value.
    ''' </summary>
    Private Sub InserirMaterial(codigoFornecedor As Integer, codigoProduto As String, codigoUnidade As Integer, itemModel As NFComItensImportarModel)
        ' Tax-related codes are taken from the form's text boxes. Each one that is not numeric
        ' becomes the SQL literal NULL instead of failing the insert.
        Dim codigoCMEDUF As String = If(IsNumeric(txt_CME_DUF.Text), txt_CME_DUF.Text, "NULL")
        Dim codigoCMEFUF As String = If(IsNumeric(txt_CME_FUF.Text), txt_CME_FUF.Text, "NULL")
        Dim codigoGradeTributaria As String = If(IsNumeric(txt_Grade_Tributaria.Text), txt_Grade_Tributaria.Text, "NULL")

        AtualizarStatusProcessamento("Aguarde... Gravando Produto.")

        Dim querySql As New StringBuilder()
        querySql.AppendLine("INSERT INTO TBL_MATERIAIS ( ")
        querySql.AppendLine("    CD_ORIGEM, CD_FORNECEDOR, CD_MATERIAL, ")
        querySql.AppendLine("    CD_REFERENCIA, CD_USUARIO, CD_USUARIOAT, ")
        querySql.AppendLine("    CD_CME_DUF, CD_CME_FUF, CD_GRADE_TRIBUTARIA, ")
        querySql.AppendLine("    CD_UNIDADE, DS_MATERIAL, DS_MATERIAL_NF, ")
        querySql.AppendLine("    CD_SUBGRUPO, CD_TIPO_ITEM, CD_GENERO, ")
        querySql.AppendLine("    DT_ATUALIZACAO, NR_SITTRIBUTARIA_ECF, NR_PERCENTUAL_RED_ICMS, AL_ICMS_DENTRO_UF ")
        querySql.AppendLine(") VALUES ( ")
        ' CD_ORIGEM is fixed at 0.
        querySql.AppendLine($"   0, {codigoFornecedor}, {codigoProduto}, ")
        querySql.AppendLine($"   {codigoProduto}, {Variaveis.Codigo_Usuario}, {Variaveis.Codigo_Usuario}, ")
        querySql.AppendLine($"   {codigoCMEDUF}, {codigoCMEFUF}, {codigoGradeTributaria}, ")
        ' The item description is cleaned by removeCaracteresEspeciais, cut to 200 characters and
        ' stripped of apostrophes. The same result goes into both DS_MATERIAL and DS_MATERIAL_NF.
        querySql.AppendLine($"   {codigoUnidade}, '{Replace(Mid(Mivorio.Empresarial.Servico.Helpers.removeCaracteresEspeciais(itemModel.DescricaoItem), 1, 200), "'", "")}', '{Replace(Mid(Mivorio.Empresarial.Servico.Helpers.removeCaracteresEspeciais(itemModel.DescricaoItem), 1, 200), "'", "")}', ")
        ' Subgroup and item type are written as quoted text taken directly from the form, with
        ' apostrophes doubled. CD_GENERO is a fixed value.
        querySql.AppendLine($"   '{Replace(txt_SubGrupo.Text, "'", "''")}', '{Replace(txt_Tipo_Item.Text, "'", "''")}', 90, ")
        ' Rates here are read from XmlItem.Impostos, whereas InserirItemNotaOutras takes the ICMS
        ' rate and reduction from the model's own properties.
        querySql.AppendLine($"   GETDATE(), 'T', {itemModel.XmlItem.Impostos.AliquotaReducaoICMS.FormatarValorBanco()}, {itemModel.XmlItem.Impostos.AliquotaICMS.FormatarValorBanco()} ")
        querySql.AppendLine(")")

        _repositorioBase.ExecutarComando(querySql.ToString())

        ' Runs only after the material insert has executed, with a filter that selects the new
        ' material row by its code.
        Procedures.GravarMD5($"CD_MATERIAL = {codigoProduto}", "TBL_MATERIAIS", "")
    End Sub

    ''' <summary>
    ''' Links a material to a supplier, storing the supplier's own item code alongside the system
    ''' material. codigoUnidadeConversao is inserted unquoted, so callers must pass digits or the
    ''' word NULL.
    ''' </summary>
    Private Sub InserirVinculoMaterialFornecedor(codigoProduto As String, codigoFornecedor As Integer, codigoUnidadeConversao As String, itemModel As NFComItensImportarModel)
        ' The value returned for the material's CD_ITEM column is used directly as the new link's
        ' CD_ITEM.
        Dim idItem As Long = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & codigoProduto)

        Dim querySql As New StringBuilder()
        querySql.AppendLine("INSERT INTO TBL_MATERIAIS_FORNECEDOR ( ")
        querySql.AppendLine("    CD_MATERIAL, CD_FORNECEDOR, CD_UNIDADE_CONVERSAO, ")
        querySql.AppendLine("    CD_ITEM, CD_MATERIAL_FORNECEDOR, CD_USUARIO, ")
        querySql.AppendLine("    CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO ")
        querySql.AppendLine(") VALUES ( ")
        querySql.AppendLine($"   {codigoProduto}, {codigoFornecedor}, {codigoUnidadeConversao}, ")
        ' The supplier's item code is cut to 50 characters, then its apostrophes are doubled.
        querySql.AppendLine($"   {idItem}, '{Replace(Mid(itemModel.CodigoItem, 1, 50), "'", "''")}', {Variaveis.Codigo_Usuario}, ")
        querySql.AppendLine($"   {Variaveis.Codigo_Usuario}, GETDATE(), GETDATE() ")
        querySql.AppendLine(")")

        _repositorioBase.ExecutarComando(querySql.ToString())
    End Sub

    ''' <summary>
    ''' Writes the header row of the import staging table for one NFCom key and supplier. The
    ''' carteira and payment form are written as 0, and the document number and supplier CPF/CNPJ
    ''' are left empty.
    ''' </summary>
    Private Sub InserirHeaderTabelaTemporaria(codigoFornecedor As Integer, nomeFornecedor As String, chaveNFCom As String)
        Dim querySql As New StringBuilder()

        ' IDENTITY_INSERT lets CD_ID be given explicitly as 0. The setting is turned off again
        ' within the same batch, so later inserts to the table get generated identities.
        querySql.AppendLine("SET IDENTITY_INSERT TMP_NFE_IMPORTAR ON")
        querySql.AppendLine("INSERT INTO TMP_NFE_IMPORTAR (CD_ID, CD_FORNECEDOR, DS_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_USUARIO, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_CHAVE_NFE, NR_CPFCNPJ_FORNECEDOR)")
        querySql.AppendLine($"VALUES (0, {codigoFornecedor}, '{Replace(nomeFornecedor, "'", "''")}', 0, 0, {Variaveis.Codigo_Usuario}, GETDATE(), GETDATE(), '', '{Replace(chaveNFCom, "'", "''")}', '')")
        querySql.AppendLine("SET IDENTITY_INSERT TMP_NFE_IMPORTAR OFF")

        _repositorioBase.ExecutarComando(querySql.ToString())
    End Sub


    ''' <summary>
    ''' Writes one staging item row. It shares CD_FORNECEDOR and NR_CHAVE_NFE with the header
    ''' written by InserirHeaderTabelaTemporaria, which is how items and header correspond.
    ''' </summary>
    Private Sub InserirProdutoTabelaTemporariaItens(codigoFornecedor As Integer, chaveNFCom As String, itemModel As NFComItensImportarModel)
        Dim querySql As New StringBuilder()
        querySql.AppendLine("INSERT INTO TMP_NFE_IMPORTAR_ITENS ( ")
        querySql.AppendLine("    CD_USUARIO, CD_MATERIAL, DS_MATERIAL, ")
        querySql.AppendLine("    DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, ")
        querySql.AppendLine("    CD_MATERIAL_VINCULADO, DS_MATERIAL_VINCULADO, CD_ITEM, ")
        querySql.AppendLine("    CD_FORNECEDOR, NR_CHAVE_NFE, CD_ORIGEM ")
        querySql.AppendLine(") VALUES ( ")
        ' CD_MATERIAL holds the supplier's item code as quoted text, while the system's matching
        ' code and description go into the VINCULADO columns.
        querySql.AppendLine($"   {Variaveis.Codigo_Usuario}, '{Replace(itemModel.CodigoItem, "'", "''")}', '{Replace(Mid(itemModel.DescricaoItem, 1, 200), "'", "''")}', ")
        ' The unit is always written as 'UN'. Quantity and price come from the model's Quantidade
        ' and ValorUnitario, not from the XML item.
        querySql.AppendLine($"   'UN', {itemModel.Quantidade.FormatarValorBanco()}, {itemModel.ValorUnitario.FormatarValorBanco()}, ")
        ' ContadorItem becomes CD_ITEM, giving the item's position within this import.
        querySql.AppendLine($"   '{Replace(itemModel.CodigoItemSistema, "'", "''")}', '{Replace(itemModel.DescricaoItemSistema, "'", "''")}', {itemModel.ContadorItem}, ")
        querySql.AppendLine($"   {codigoFornecedor}, '{Replace(chaveNFCom, "'", "''")}', 0 ")
        querySql.AppendLine(")")

        _repositorioBase.ExecutarComando(querySql.ToString())
    End Sub
#End Region

#Region "Lançamento APagar/AReceber"
    ''' <summary>
    ''' Creates payable title headers with INSERT … SELECT from
    ''' SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA, filtered by entry code. One row is
    ''' inserted per matching row, so a missing entry inserts nothing and raises no error here.
    ''' </summary>
    Private Sub InserirCabecalhoTituloAPagarCompra(codigoLancamento As Integer)
        Dim querySql As New StringBuilder()

        querySql.AppendLine("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR ( ")
        querySql.AppendLine("    CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, ")
        querySql.AppendLine("    CD_HISTORICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, ")
        querySql.AppendLine("    CD_ENTRADA_COMPRA, CD_ORIGEM_DADOS, CD_USUARIO, ")
        querySql.AppendLine("    CD_USUARIOAT, CD_PORTADOR, DT_EMISSAO, ")
        querySql.AppendLine("    DT_LANCAMENTO, NR_PARCELAS, DS_OBS, ")
        querySql.AppendLine("    NR_DOCUMENTO, VL_TITULO, DS_ESPECIE ")
        querySql.AppendLine(") SELECT ")
        querySql.AppendLine("    CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, ")
        ' CD_HISTORICO is filled from the source's automatic-history column. VL_TOTAL becomes
        ' VL_TITULO, and DT_ENTRADA becomes DT_LANCAMENTO.
        querySql.AppendLine("    CD_HISTORICO_CP_AUTOMATICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, ")
        ' CD_ORIGEM_DADOS is a fixed constant, and both user columns receive the logged-in user.
        querySql.AppendLine($"   CD_ENTRADA, 16, {Variaveis.Codigo_Usuario}, ")
        querySql.AppendLine($"   {Variaveis.Codigo_Usuario}, CD_PORTADOR, DT_EMISSAO, ")
        querySql.AppendLine("    DT_ENTRADA, NR_PARCELAS, DS_OBS, ")
        querySql.AppendLine("    NR_DOCUMENTO, VL_TOTAL, DS_ESPECIE ")
        querySql.AppendLine("FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA ")
        querySql.AppendLine($"WHERE CD_ENTRADA = {codigoLancamento}")

        _repositorioBase.ExecutarComando(querySql.ToString())
    End Sub

    ''' <summary>
    ''' Creates a payable title header by copying a row of TBL_NOTAS_EMITIDAS, with the note's
    ''' entity as the supplier. codigoLancamento is concatenated unquoted, so it must be numeric; a
    ''' note that does not exist inserts nothing.
    ''' </summary>
    Private Sub InserirCabecalhoTituloAPagarOutras(codigoLancamento As String)
        Dim querySql As New StringBuilder()
        querySql.AppendLine("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR(" &
                            "CD_EMPRESA, " &
                            "CD_FILIAL, " &
                            "CD_FORNECEDOR, " &
                            "CD_CARTEIRA, " &
                            "CD_FORMA_PAGAMENTO, " &
                            "CD_NOTA_EMITIDA, " &
                            "CD_ORIGEM_DADOS, " &
                            "CD_USUARIO, " &
                            "CD_USUARIOAT, " &
                            "DT_EMISSAO, " &
                            "DT_LANCAMENTO, " &
                            "NR_PARCELAS, " &
                            "DS_OBS, " &
                            "NR_DOCUMENTO, " &
                            "VL_TITULO, " &
                            "DS_ESPECIE, " &
                            "CD_TABELA_CONTABIL)")

        ' SELECT columns map to the INSERT list by position. Unlike the purchase variant, both
        ' user columns receive 0 instead of the logged-in user.
        querySql.AppendLine("SELECT      CD_EMPRESA,")
        querySql.AppendLine("            CD_FILIAL,")
        querySql.AppendLine("            CD_ENTIDADE,")
        querySql.AppendLine("            CD_CARTEIRA,")
        querySql.AppendLine("            CD_FORMA_PAGAMENTO,")
        querySql.AppendLine("            CD_NOTA,")
        querySql.AppendLine("           16,")
        querySql.AppendLine("            0,")
        querySql.AppendLine("            0,")
        querySql.AppendLine("            DT_EMISSAO,")
        querySql.AppendLine("            DT_LANCAMENTO,")
        querySql.AppendLine("            NR_PARCELAS,")
        querySql.AppendLine("            DS_OBS,")
        querySql.AppendLine("            NR_DOCUMENTO,")
        querySql.AppendLine("            VL_TOTAL,")
        querySql.AppendLine("            DS_ESPECIE,")
        querySql.AppendLine("            CD_TABELA_CONTABIL")
        querySql.AppendLine("FROM TBL_NOTAS_EMITIDAS")
        querySql.AppendLine("WHERE CD_NOTA = " & codigoLancamento)

        _repositorioBase.ExecutarComando(querySql.ToString())
    End Sub

    ''' <summary>
    ''' Mirrors InserirCabecalhoTituloAPagarOutras for receivables. It copies the same note columns
    ''' into TBL_FINANCEIRO_TITULOS_ARECEBER, with the note's entity going into CD_CLIENTE.
    ''' </summary>
    Private Sub InserirCabecalhoTituloAReceberOutras(codigoNota As String)
        Dim querySql As New StringBuilder()
        querySql.AppendLine("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_ARECEBER(" &
                            "CD_EMPRESA, " &
                            "CD_FILIAL, " &
                            "CD_CLIENTE, " &
                            "CD_CARTEIRA, " &
                            "CD_FORMA_PAGAMENTO, " &
                            "CD_NOTA_EMITIDA, " &
                            "CD_ORIGEM_DADOS, " &
                            "CD_USUARIO, " &
                            "CD_USUARIOAT, " &
                            "DT_EMISSAO, " &
                            "DT_LANCAMENTO, " &
                            "NR_PARCELAS, " &
                            "DS_OBS, " &
                            "NR_DOCUMENTO, " &
                            "VL_TITULO, " &
                            "DS_ESPECIE, " &
                            "CD_TABELA_CONTABIL)")

        querySql.AppendLine("SELECT      CD_EMPRESA,")
        querySql.AppendLine("            CD_FILIAL,")
        querySql.AppendLine("            CD_ENTIDADE,")
        querySql.AppendLine("            CD_CARTEIRA,")
        querySql.AppendLine("            CD_FORMA_PAGAMENTO,")
        querySql.AppendLine("            CD_NOTA,")
        ' CD_ORIGEM_DADOS receives the same fixed constant as the payable variants, and both user
        ' columns receive 0.
        querySql.AppendLine("            16,")
        querySql.AppendLine("            0,")
        querySql.AppendLine("            0,")
        querySql.AppendLine("            DT_EMISSAO,")
        querySql.AppendLine("            DT_LANCAMENTO,")
        querySql.AppendLine("            NR_PARCELAS,")
        querySql.AppendLine("            DS_OBS,")
        querySql.AppendLine("            NR_DOCUMENTO,")
        querySql.AppendLine("            VL_TOTAL,")
        querySql.AppendLine("            DS_ESPECIE,")
        querySql.AppendLine("            CD_TABELA_CONTABIL")
        querySql.AppendLine("FROM TBL_NOTAS_EMITIDAS")
        querySql.AppendLine("WHERE CD_NOTA = " & codigoNota)

        _repositorioBase.ExecutarComando(querySql.ToString())
    End Sub
    ''' <summary>
    ''' Inserts one installment of a title into the table named by the caller, so the same code
    ''' serves any installment table with these columns. The table name is interpolated as an
    ''' identifier, and idTitulo becomes CD_LANCAMENTO.
    ''' </summary>
    Private Sub InserirParcelaTitulo(tabela As String, idTitulo As Int64, numeroParcela As Integer, valorParcela As Decimal, dataVencimento As Date)
        Dim querySql As New StringBuilder()

        querySql.AppendLine($"INSERT INTO {tabela} ( ")
        querySql.AppendLine("    CD_LANCAMENTO, NR_PARCELA, VL_PARCELA, ")
        querySql.AppendLine("    CD_USUARIO, CD_USUARIOAT, DT_VENCIMENTO ")
        querySql.AppendLine(") VALUES ( ")
        querySql.AppendLine($"   {idTitulo}, {numeroParcela}, {valorParcela.FormatarValorBanco()}, ")
        ' The due date text returned by FormatStandardDateTime is placed as is, with no quotes
        ' added here, and the user columns receive the logged-in user.
        querySql.AppendLine($"   {Variaveis.Codigo_Usuario}, {Variaveis.Codigo_Usuario}, {Funcoes.FormatStandardDateTime(dataVencimento)} ")
        querySql.AppendLine(")")

        _repositorioBase.ExecutarComando(querySql.ToString())
    End Sub
#End Region

End Class
