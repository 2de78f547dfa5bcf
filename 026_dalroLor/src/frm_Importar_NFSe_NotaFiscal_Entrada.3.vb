' Private helpers for the NFSe import form, covering four jobs. They stage the imported note in
' per-user header and item work tables, register new service materials and their supplier links,
' and detect notes already in the database. They also read payment-form settings and copy
' entry-note parcels into payable-title parcels. Every write goes through ConexaoBd.CnBanco as SQL
' text built with String.Format, with text single quotes doubled and the culture's decimal comma
' turned into a period. InserirNovoMaterial parses the same text boxes that
' ValidarCamposCadastroServico checks, so that check has to pass first or CInt throws on
' non-numeric text. Recordset helpers return open client-side recordsets that the caller must
' close.
#Region "[Imports]"

Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Configuracoes
Imports Mivorio.Empresarial.Repositorio.Faturamento.ItensMaterial
Imports Mivorio.Empresarial.Utilitarios
Imports ConfiguracaoFaturamento = Mivorio.Empresarial.Entities.Faturamento.FaturamentoConfiguracao

#End Region

Partial Public Class frm_Importar_NFSe_NotaFiscal_Entrada
    Inherits Form

#Region "[Métodos Privados]"

    ''' <summary>
    ''' Writes one header row to the work table. The supplier, current user and NFSe key are real
    ''' values; the other columns get blanks, zeros or GETDATE().
    ''' </summary>
    Private Sub InserirHeaderTabelaTemporaria(codigoFornecedor As Integer, chaveNfse As String)
        Dim sqlInsertTmp As New StringBuilder

        ' CD_ID is an identity column, so IDENTITY_INSERT must be ON for the explicit 0 to be
        ' accepted. SQL Server allows this on only one table per session, which is why it is
        ' turned OFF again in the same batch.
        sqlInsertTmp.AppendLine(String.Format("SET IDENTITY_INSERT {0} ON", NOME_TABELA_TMP_HEADER))

        sqlInsertTmp.AppendLine(String.Format("INSERT INTO {0} (CD_ID, CD_FORNECEDOR, DS_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_USUARIO, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_CHAVE_NFE, NR_CPFCNPJ_FORNECEDOR)",
                                              NOME_TABELA_TMP_HEADER))
        ' Only the NFSe key comes from outside, so it is the only value whose quotes are doubled;
        ' the numeric codes are written bare.
        sqlInsertTmp.AppendLine(String.Format("VALUES (0, {0}, '', 0, 0, {1}, GETDATE(), GETDATE(), '', '{2}', '')", codigoFornecedor, Variaveis.Codigo_Usuario, Replace(chaveNfse, "'", "''")))

        sqlInsertTmp.AppendLine(String.Format("SET IDENTITY_INSERT {0} OFF", NOME_TABELA_TMP_HEADER))

        ConexaoBd.CnBanco.Execute(sqlInsertTmp.ToString)
    End Sub

    ''' <summary>
    ''' Needs a selected row in dgvNfseItens, or SelectedRows(0) throws. The row's Observacao text
    ''' is cut to 200 characters and used as both the material name and the fiscal-document name.
    ''' </summary>
    Private Sub InserirNovoMaterial(codigoServico As Integer)
        Dim descricao = Replace(Mid(dgvNfseItens.SelectedRows(0).Cells("Observacao").Value.ToString(), 1, 200), "'", "''")
        ' CInt throws on non-numeric text, so ValidarCamposCadastroServico must have succeeded
        ' first.
        Dim subGrupo = CInt(txt_SubGrupo.Text)
        Dim unidade = CInt(txt_Unidade.Text)
        Dim tipoServico = CInt(txt_TipoServico.Text)
        Dim sqlInsertMaterial = "INSERT INTO DBO.TBL_MATERIAIS(CD_ORIGEM, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_MATERIAL_NF, " +
                                "CD_SUBGRUPO, CD_TIPO_ITEM, CD_LISTA_SERVICO, CD_GENERO, DT_ATUALIZACAO, CD_UNIDADE, NR_SITTRIBUTARIA_ECF, X_SERVICO) " +
                                String.Format("VALUES ({0}, {1}, {2}, {3}, '{4}', '{5}', {6}, '{7}', {8}, {9}, GETDATE(), {10}, '{11}', 1)",
                                              0, codigoServico, Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario, descricao, descricao, subGrupo, CODIGO_TIPO_SERVICO_PADRAO,
                                              tipoServico, CODIGO_GENERO_SERVICO, unidade, "I")

        ConexaoBd.CnBanco.Execute(sqlInsertMaterial)
    End Sub

    ''' <summary>
    ''' Adds one parcel to the entry note. cdItem becomes NR_PARCELA, and the update time is read
    ''' from the server rather than the client clock.
    ''' </summary>
    Private Sub InserirParcelaNotaEntrada(codigoLancamento As Integer, cdItem As Integer, dtVencimento As Date, vlParcela As Double)
        Dim dataEmissao = Busca_DataHora_Servidor(4)

        ' Dates are sent as year-first text through CONVERT, so parsing does not depend on the
        ' client's regional date order. The barcode and digitable-line columns are left NULL.
        Dim sqlInsertParcelas = "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA, CD_USUARIO, CD_USUARIOAT, NR_PARCELA, " +
                                "DT_ATUALIZACAO, DT_VENCIMENTO, VL_PARCELA, DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL) " +
                                String.Format("VALUES ({0}, {1}, {2}, {3}, CONVERT(DATETIME, '{4:yyyy/MM/dd HH:mm:ss}', 102), CONVERT(DATETIME, '{5:yyyy/MM/dd}', 102), " +
                                              "{6}, NULL, NULL)",
                                              codigoLancamento, Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario, cdItem, dataEmissao, dtVencimento,
                                              Replace(vlParcela.ToString(), ",", "."))

        ConexaoBd.CnBanco.Execute(sqlInsertParcelas)
    End Sub

    ''' <summary>
    ''' Copies the current row of rsParcelaOrigem, shaped like the ObterParcelasNotaFiscalEntrada
    ''' result, into a payable-title parcel under idTitulo. The caller is responsible for moving
    ''' through the rows.
    ''' </summary>
    Private Sub InserirParcelaTituloAPagar(idTitulo As Long, rsParcelaOrigem As Recordset)
        ' The flag is True when DT_ACEITE_BOLETO is null, and in that case the literal NULL is
        ' written instead of a converted date.
        Dim isParcelaBoleto = IsDBNull(rsParcelaOrigem.Fields("DT_ACEITE_BOLETO").Value)
        Dim dtAceiteBoleto = If(isParcelaBoleto, "NULL", String.Format("CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)", CDate(rsParcelaOrigem.Fields("DT_ACEITE_BOLETO").Value)))
        ' Barcode and digitable line go out as either the bare word NULL or a quoted string with
        ' doubled quotes. That is why the final format string places {7} and {8} without
        ' surrounding quotes.
        Dim codigoBarra = If(IsDBNull(rsParcelaOrigem.Fields("DS_CODIGO_BARRA").Value), "NULL", String.Format("'{0}'", Replace(Convert.ToString(rsParcelaOrigem.Fields("DS_CODIGO_BARRA").Value), "'", "''")))
        Dim linhaDigitavel = If(IsDBNull(rsParcelaOrigem.Fields("DS_LINHA_DIGITAVEL").Value), "NULL", String.Format("'{0}'", Replace(Convert.ToString(rsParcelaOrigem.Fields("DS_LINHA_DIGITAVEL").Value), "'", "''")))

        Dim sqlInsertParcelas = "INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(CD_LANCAMENTO, NR_PARCELA, DT_ACEITE_BOLETO, CD_USUARIO, " +
                                "CD_USUARIOAT, DT_VENCIMENTO, VL_PARCELA, DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL) " +
                                String.Format("VALUES ({0}, {1}, {2}, {3}, {4}, CONVERT(DATETIME, '{5:yyyy-MM-dd}', 102), {6}, {7}, {8})",
                                              idTitulo, rsParcelaOrigem.Fields("NR_PARCELA").Value, dtAceiteBoleto, Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario,
                                              CDate(rsParcelaOrigem.Fields("DT_VENCIMENTO").Value), Replace(rsParcelaOrigem.Fields("VL_PARCELA").Value.ToString(), ",", "."),
                                              codigoBarra, linhaDigitavel)

        ConexaoBd.CnBanco.Execute(sqlInsertParcelas)
    End Sub

    ''' <summary>
    ''' Links a system material to the supplier's own service code from the file. ServicoJaVinculado
    ''' checks the same pair of columns and can be used to avoid a second link.
    ''' </summary>
    Private Sub InserirVinculoMaterialFornecedor(codigoServico As Integer, codFornecedor As Integer, codItemMaterialFornecedor As Integer, codigoServicoArquivo As String)
        Dim sqlInsertMaterial = "INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL, CD_FORNECEDOR, CD_ITEM, CD_MATERIAL_FORNECEDOR, " +
                                "CD_USUARIO, CD_USUARIOAT) " +
                                String.Format("VALUES ({0}, {1}, {2} , '{3}', {4}, {5})",
                                              codigoServico, codFornecedor, codItemMaterialFornecedor, Replace(codigoServicoArquivo, "'", "''"),
                                              Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario)
        ConexaoBd.CnBanco.Execute(sqlInsertMaterial)
    End Sub

    ''' <summary>
    ''' Reports whether the grid row's note already exists for its supplier, number and series. A
    ''' non-numeric document number is never treated as duplicate.
    ''' </summary>
    Private Function IsNotaDuplicadaNoBanco(colunas As DataGridViewCellCollection) As Boolean
        If (Not IsNumeric(colunas("Documento").Value)) Then
            Return False
        End If

        Dim query = New System.Text.StringBuilder
        ' The stored document number is the grid number with ESPECIE_DOCUMENTO_NFSE appended
        ' directly after it. For example, document 123 is searched as 123 followed by that suffix.
        query.Append(String.Format("SELECT CD_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_FORNECEDOR = {0} AND NR_DOCUMENTO = '{1}{2}'", colunas("CodigoFornecedor").Value, colunas("Documento").Value, ESPECIE_DOCUMENTO_NFSE))
        Dim serieNota = If(colunas("Serie").Value IsNot Nothing, colunas("Serie").Value.ToString()?.Trim(), "")

        If (String.IsNullOrEmpty(serieNota)) Then
            ' With no series in the row, the default contract series of the current company and
            ' branch is used. If there is no configuration row, the series stays empty.
            serieNota = If(_contexto.BuscarTodosRegistros(Of ConfiguracaoFaturamento)(Function(x) (x.CodigoEmpresa = Variaveis.Codigo_Empresa) AndAlso (x.CodigoFilial = Variaveis.Codigo_Filial)).FirstOrDefault()?.CodigoSeriePadraoContrato, "")
        End If

        If (String.IsNullOrEmpty(serieNota)) Then
            ' An empty series matches rows where DS_SERIE is either NULL or an empty string.
            query.Append(" AND ISNULL(DS_SERIE, '') = ''")
        Else
            query.Append(String.Format(" AND DS_SERIE = '{0}'", Replace(serieNota, "'", "''")))
        End If

        ' Returns False when no row is found, because the query falls back to 0 and the check is >
        ' 0.
        Return (RetornarValorConsulta(Of Long)(query.ToString(), 0L, False) > 0)
    End Function

    ''' <summary>
    ''' Removes only the current user's rows from both work tables, so other users' staged imports
    ''' are left intact.
    ''' </summary>
    Private Sub LimparTabelasTemporarias()
        ConexaoBd.CnBanco.Execute(String.Format("DELETE FROM {0} WHERE CD_USUARIO = {1}", NOME_TABELA_TMP_HEADER, Variaveis.Codigo_Usuario))
        ConexaoBd.CnBanco.Execute(String.Format("DELETE FROM {0} WHERE CD_USUARIO = {1}", NOME_TABELA_TMP_ITENS, Variaveis.Codigo_Usuario))
    End Sub

    ''' <summary>
    ''' codigoCidade is placed unquoted in the WHERE clause, so it must be numeric text. The field
    ''' value is converted implicitly to Integer on return.
    ''' </summary>
    Private Function ObterCodigoModuloNfse(ByVal codigoCidade As String) As Integer
        Return Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MODULO_NFSE_IMPORTACAO", "TBL_ENDERECO_CIDADES",
                                                    String.Format("CD_CIDADE = {0}", codigoCidade), "", "")
    End Function

    ''' <summary>
    ''' Reads the cash-generation view for one entry. The client-side cursor keeps RecordCount
    ''' usable, and the caller must close the recordset.
    ''' </summary>
    Private Function ObterConfiguracaoCaixa(codigoLancamento As Integer) As Recordset
        Dim sqlSelectConfigCaixa = String.Format("SELECT * FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {0}",
                                                 codigoLancamento)
        Dim rsConfigCaixa As New Recordset

        rsConfigCaixa.ActiveConnection = ConexaoBd.CnBanco
        rsConfigCaixa.CursorLocation = CursorLocationEnum.adUseClient
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConfigCaixa, sqlSelectConfigCaixa)

        Return rsConfigCaixa
    End Function

    ''' <summary>
    ''' Returns the entry-percentage flag and the deduct-retention flag for a payment form.
    ''' ObterValorRetencaoParaParcela reads the latter and closes the recordset.
    ''' </summary>
    Private Function ObterConfiguracaoFormaPagamento(ByVal codigoFormaPagamento As String) As Recordset
        Dim sqlSelectFormaPgto = String.Format("SELECT X_ENTRADA_PERCENTUAL, X_DESCONTA_RETENCAO_PARCELAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {0}", codigoFormaPagamento)
        Dim rsConfigFormaPagto As New Recordset

        rsConfigFormaPagto.ActiveConnection = ConexaoBd.CnBanco
        rsConfigFormaPagto.CursorLocation = CursorLocationEnum.adUseClient
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConfigFormaPagto, sqlSelectFormaPgto)

        Return rsConfigFormaPagto
    End Function

    Private Function ObterContaCorrenteUsuario(codigoUsuario As Integer) As String
        Return Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CORRENTE", "TBL_USUARIOS", String.Format("CD_CODUSUARIO = {0}", codigoUsuario), "", "")
    End Function

    ''' <summary>
    ''' Returns one row per instalment of the payment form, holding CD_ITEM and its NR_DIAS offset.
    ''' </summary>
    Private Function ObterDiasFormaPagamento(ByVal codigoFormaPagamento As String) As Recordset
        Dim sqlDiasFormaPgto = String.Format("SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = {0}", codigoFormaPagamento)
        Dim rsDiasFormaPagto As New Recordset

        rsDiasFormaPagto.ActiveConnection = ConexaoBd.CnBanco
        rsDiasFormaPagto.CursorLocation = CursorLocationEnum.adUseClient
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsDiasFormaPagto, sqlDiasFormaPgto)

        Return rsDiasFormaPagto
    End Function

    ''' <summary>
    ''' Stored CPF/CNPJ values have dots, slashes and hyphens stripped before comparison, so cnpj
    ''' must be passed as digits only. A client-side cursor in ADO is always static, whatever cursor
    ''' type is requested.
    ''' </summary>
    Private Function ObterFornecedorPorCnpj(cnpj As String) As Recordset
        Dim rs = New Recordset()
        Dim sqlConsultaFornecedor = String.Format("SELECT CD_ENTIDADE, DS_ENTIDADE FROM TBL_ENTIDADES WHERE REPLACE(REPLACE(REPLACE(NR_CPFCNPJ, '.', ''), '/', ''), '-', '') = '{0}'", Replace(cnpj, "'", "''"))

        rs.ActiveConnection = ConexaoBd.CnBanco
        rs.CursorLocation = CursorLocationEnum.adUseClient

        rs.Open(sqlConsultaFornecedor, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        Return rs
    End Function

    ''' <summary>
    ''' Returns 0 when no payable title references the entry, because 0L is the fallback.
    ''' </summary>
    Private Function ObterIdTituloAPagarGerado(codigoLancamento As Integer) As Long
        Return RetornarValorConsulta(Of Long)(String.Format("SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_ENTRADA_COMPRA = {0}", codigoLancamento), 0L, False)
    End Function

    ''' <summary>
    ''' Lists each item of the entry with its accounting account and history code, for building cash
    ''' postings.
    ''' </summary>
    Private Function ObterItensParaLancamentoCaixa(codigoLancamento As Integer) As Recordset
        Dim sqlSelectConfigCaixa = String.Format("SELECT CD_ITEM, CD_CONTA_CONTABIL, CD_HISTORICO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = {0}",
                                                 codigoLancamento)
        Dim rsItens As New Recordset

        rsItens.ActiveConnection = ConexaoBd.CnBanco
        rsItens.CursorLocation = CursorLocationEnum.adUseClient
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsItens, sqlSelectConfigCaixa)

        Return rsItens
    End Function

    ''' <summary>
    ''' An empty or non-numeric field value is turned into "0", so callers always get numeric text.
    ''' </summary>
    Private Function ObterMetodoVencimentoFimSemana(codigoFormaPagamento As String) As String
        Dim metodoVencimento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA",
                                                                    "TBL_FINANCEIRO_FORMAS_PAGAMENTO", String.Format("CD_FORMA_PAGAMENTO = {0}", codigoFormaPagamento), "", "")
        Return If(Not IsNumeric(metodoVencimento), "0", metodoVencimento)
    End Function

    ''' <summary>
    ''' Columns match the fields that InserirParcelaTituloAPagar reads, so each row can be passed
    ''' straight to it.
    ''' </summary>
    Private Function ObterParcelasNotaFiscalEntrada(codigoLancamento As Integer) As Recordset
        Dim sqlSelectParcelas = String.Format("SELECT NR_PARCELA, DT_VENCIMENTO, DT_ACEITE_BOLETO, VL_PARCELA, DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL " +
                                              "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS WHERE CD_ENTRADA = {0}", codigoLancamento)

        Dim rsParcelas = New Recordset
        rsParcelas.ActiveConnection = ConexaoBd.CnBanco
        rsParcelas.CursorLocation = CursorLocationEnum.adUseClient
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsParcelas, sqlSelectParcelas)

        Return rsParcelas
    End Function

    ''' <summary>
    ''' CInt needs the field to come back numeric; the integer is then returned as the
    ''' ETipoPagamento enum.
    ''' </summary>
    Private Function ObterTipoPagamento(codigoFormaPagamento As String) As Enums.Financeiro.Cadastro.FormaPagamento.ETipoPagamento
        Return CInt(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO",
                                                         "TBL_FINANCEIRO_FORMAS_PAGAMENTO", String.Format("CD_FORMA_PAGAMENTO = {0}", codigoFormaPagamento), "", ""))
    End Function

    ''' <summary>
    ''' Returns the total retained taxes to deduct from parcels. The total is non-zero only when the
    ''' purchase configuration and the payment form both enable deduction.
    ''' </summary>
    Private Function ObterValorRetencaoParaParcela(codigoLancamento As Integer, codigoFormaPagamento As String, configCompras As Entities.Compras.ConfiguracoesCompras) As Double
        Dim rsConfigForma = ObterConfiguracaoFormaPagamento(codigoFormaPagamento)

        Dim descontoRetido = False

        ' A payment form with no row leaves descontoRetido False, which makes the result 0.
        If rsConfigForma.RecordCount > 0 Then
            descontoRetido = CBool(rsConfigForma.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value)
        End If

        rsConfigForma.Close()

        If (configCompras IsNot Nothing AndAlso configCompras.DescontarRetidoConformeConfiguracaoFormaPagamento AndAlso descontoRetido) Then
            ' The six taxes are summed with nulls counted as zero. For example, INSS 10 and ISSQN
            ' 5 with the rest null gives 15, and an entry with no retention rows gives 0.
            Return RetornarValorConsulta(Of Double)(String.Format("SELECT ISNULL(SUM(ISNULL(VL_INSS,0) + ISNULL(VL_ISSQN,0) + ISNULL(VL_IRRF,0) + ISNULL(VL_PIS,0) + ISNULL(VL_COFINS,0) + ISNULL(VL_CSLL,0)),0) " +
                                                                  "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE CD_ENTRADA = {0}", codigoLancamento), 0, False)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Inserts each imported item into the items work table. Each insert uses quantity 1, unit UN
    ''' and a 1-based CD_ITEM sequence, so the first item is 1 and the second is 2.
    ''' </summary>
    Private Sub PopularTabelaTemporariaItens(codigoFornecedor As Integer)
        Dim codigoItem = 0

        For Each item In _listaNfseImportacaoItens
            ' Values are SQL literals already: text is quoted with doubled quotes and numbers are
            ' bare. This lets them be joined directly into the VALUES list.
            Dim atributosItem = New Dictionary(Of String, Object) From
                    {
                        {"CD_USUARIO", Variaveis.Codigo_Usuario},
                        {"CD_MATERIAL", String.Format("'{0}'", Replace(item.CodigoServicoArquivo, "'", "''"))},
                        {"DS_MATERIAL", String.Format("'{0}'", Replace(Mid(item.Observacao, 1, 200), "'", "''"))},
                        {"DS_UNIDADE", "'UN'"},
                        {"NR_QUANTIDADE", "1"},
                        {"VL_UNITARIO", String.Format("{0}", item.ValorUnitario.ToString().Replace(",", "."))},
                        {"CD_MATERIAL_VINCULADO", String.Format("'{0}'", Replace(Convert.ToString(item.CodigoServicoSistema), "'", "''"))},
                        {"DS_MATERIAL_VINCULADO", "''"},
                        {"CD_CME", String.Format("'{0}'", Replace(Convert.ToString(item.CodigoCme), "'", "''"))},
                        {"CD_ITEM", String.Format("{0}", codigoItem + 1)},
                        {"CD_FORNECEDOR", String.Format("{0}", codigoFornecedor)},
                        {"NR_CHAVE_NFE", String.Format("{0}", If(String.IsNullOrWhiteSpace(item.ChaveNfse), "''", String.Format("'{0}'", Replace(item.ChaveNfse, "'", "''"))))},
                        {"CD_ORIGEM", "0"}
                    }
            Dim sqlInsertTmpItens As New StringBuilder

            ' Keys and Values of a Dictionary enumerate in the same order, so each column lines up
            ' with its value.
            Dim colunas = String.Join(",", atributosItem.Keys)
            Dim valores = String.Join(",", atributosItem.Values)

            sqlInsertTmpItens.AppendLine($"INSERT INTO {NOME_TABELA_TMP_ITENS} ({colunas})")
            sqlInsertTmpItens.AppendLine($"VALUES ({valores})")

            ConexaoBd.CnBanco.Execute(sqlInsertTmpItens.ToString)

            ' Stores the new work-table identity on the item so later steps can refer to its
            ' staged row.
            item.Codigo = Busca_Identity(NOME_TABELA_TMP_ITENS)

            codigoItem += 1
        Next
    End Sub

    ''' <summary>
    ''' True when this supplier already has a link for the file's service code.
    ''' </summary>
    Private Function ServicoJaVinculado(codigoServicoArquivo As String, codFornecedor As Integer) As Boolean
        Return (Busca_Count("TBL_MATERIAIS_FORNECEDOR", String.Format("CD_MATERIAL_FORNECEDOR = '{0}' AND CD_FORNECEDOR = {1}", Replace(codigoServicoArquivo, "'", "''"), codFornecedor)) > 0)
    End Function

    ''' <summary>
    ''' Counts payable titles tied to the entry; any count above zero means one was already
    ''' generated.
    ''' </summary>
    Private Function TituloAPagarJaGerado(codigoLancamento As Integer) As Boolean
        Return Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR", String.Format("CD_ENTRADA_COMPRA = {0}", codigoLancamento)) > 0
    End Function

    ''' <summary>
    ''' Masks 11 digits as CPF and 14 digits as CNPJ, and returns any other length unchanged. For
    ''' example, 12345678901 becomes 123.456.789-01; the zero placeholders keep leading zeros.
    ''' </summary>
    Private Function FormatarCpfCnpj(valor As String) As String
        Dim result As String

        If (valor.Length = 11) Then
            ' Convert.ToUInt64 raises FormatException unless the text is all digits, so only digit
            ' strings should reach the masked branches.
            result = Convert.ToUInt64(valor).ToString("000\.000\.000\-00")
        ElseIf (valor.Length = 14) Then
            result = Convert.ToUInt64(valor).ToString("00\.000\.000\/0000\-00")
        Else
            result = valor
        End If

        Return result
    End Function

    ''' <summary>
    ''' Clears the three field errors first so an earlier attempt does not block this one. It then
    ''' flags each non-numeric field and returns True only when all three are numeric.
    ''' </summary>
    Private Function ValidarCamposCadastroServico() As Boolean
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "", ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "", ErrorIconAlignment.MiddleLeft)

        If (Not IsNumeric(txt_SubGrupo.Text)) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "SubGrupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If
        If (Not IsNumeric(txt_Unidade.Text)) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Unidade é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        End If
        If (Not IsNumeric(txt_TipoServico.Text)) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "Tipo do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' When any error remains, the user is warned and focus moves to the first flagged control.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem campos obrigatórios para o cadastro do serviço que não foram validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Resets the service-registration area. It focuses txtServico, runs ValidarCampoServico with a
    ''' non-cancelled argument, clears the inputs and their labels, selects the first option and
    ''' disables the group.
    ''' </summary>
    Private Sub ajustarCampos()
        txtServico.Focus()

        Call ValidarCampoServico(New ComponentModel.CancelEventArgs(False))

        txt_SubGrupo.Text = String.Empty
        txt_TipoServico.Text = String.Empty
        txt_Unidade.Text = String.Empty

        lbl_SubGrupo.Text = String.Empty
        lbl_TipoServico.Text = String.Empty
        lbl_Unidade.Text = String.Empty

        cmb_ImportarServicos.SelectedIndex = 0
        gb_Importar_Produtos.Enabled = False
    End Sub

    ''' <summary>
    ''' Option 1 enables the registration group; any other index disables it.
    ''' </summary>
    Private Sub AlternarVisibilidadeCadastroServico()
        If (cmb_ImportarServicos.SelectedIndex = 1) Then
            gb_Importar_Produtos.Enabled = True
            txt_SubGrupo.Focus()
        Else
            gb_Importar_Produtos.Enabled = False

            ' An Integer used as a condition is True when non-zero, so indexes such as -1 or 2 are
            ' reset to 0.
            If (cmb_ImportarServicos.SelectedIndex) Then
                ' Detaching the handler stops the reset from raising
                ' cmb_ImportarServicos_SelectedIndexChanged; the handler is re-attached right
                ' after.
                RemoveHandler cmb_ImportarServicos.SelectedIndexChanged, AddressOf cmb_ImportarServicos_SelectedIndexChanged
                cmb_ImportarServicos.SelectedIndex = 0
                AddHandler cmb_ImportarServicos.SelectedIndexChanged, AddressOf cmb_ImportarServicos_SelectedIndexChanged
            End If
        End If
    End Sub

#End Region

End Class
