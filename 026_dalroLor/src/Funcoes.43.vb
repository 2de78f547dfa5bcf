' Keeps tax and fiscal-document data in sync with the database. It recalculates FCP for the items
' of a sales order, copies an invoice's printable DANFE data into per-user staging tables, and
' builds SENAR/FUNRURAL and royalty summary queries for an issued note. It also writes a SENAR
' summary into that note's observation text. Every method works through module-level state
' (Codigo_Usuario, Codigo_Empresa, Codigo_Filial, the CnBanco connection and the shared
' repositories), so those must be set before any call. The SENAR message method depends on the
' query builder below it and on ObterValorSenarObservacao to locate the previous summary.
Imports EntidadesBase = Mivorio.Empresarial.Entities.Interfaces.Base
Imports LinqToDB
Imports LinqToDB.Mapping
Imports dalroLor.dalroLorEntities
Imports Mivorio.Empresarial.Bibliotecas.Funcoes
Imports Mivorio.Empresarial.Bibliotecas.Library.Comuns
Imports Mivorio.Empresarial.Bibliotecas.Library.Validacoes.Capa
Imports Mivorio.Empresarial.Repositorio.Library.Dominio
Imports nMivorio.ServicosBancarios
Imports Mivorio.Empresarial.BD.Entidades.Sistema.ValorSequencial
Imports Mivorio.Empresarial.Dominio.Dados.Empresarial
Imports Mivorio.Empresarial.Dominio.Dados.Fiscal
Imports Mivorio.Empresarial.Dominio.Filtros
Imports Mivorio.Empresarial.Dominio.Objetos
Imports Mivorio.Empresarial.Entities.funcoes
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.FormBase
Imports FiltroBase = Mivorio.Empresarial.Dominio.Filtros.Base.FiltroBase
Imports nMivorio.TabOrder
Imports System.Reflection
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.Library
Imports Mivorio.Empresarial.Bibliotecas.Library.Conexao
Imports Mivorio.Empresarial.Dominio.Validacoes.ProdutosServicos
Imports Mivorio.Empresarial.Dominio.Objetos.OrdemProducao
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.DBO

Partial Public Module Funcoes

    ''' <summary>
    ''' Recalculates FCP and FCP-ST for every item of order lancamento through FcpServico. Any
    ''' exception is reported through Trata_Erros with the method name and is not rethrown, so
    ''' callers cannot tell success from failure.
    ''' </summary>
    Public Sub RecalcularFcpItensPedido(lancamento As Integer, codigoCliente As Integer, Optional cabecalho As Boolean = False)
        Try

            ' One service instance, bound to the current company and branch, is reused for all
            ' items of the order.
            Dim servicoFcp As New FcpServico(_contexto, Codigo_Filial, Codigo_Empresa)

            ' Loads the order's items by appending a CD_PEDIDO filter to the PedidoItem base SQL.
            Dim itens = _repositorioBase.BuscarTodosPorQuery(Of PedidoItem)(String.Format("{0} WHERE CD_PEDIDO = {1}", PedidoItem.ObterSQL(), lancamento))
            ' With no items left, no per-item calculation will run, so the header's VL_FCP_ST is
            ' zeroed here; otherwise an old total would stay on the order.
            If itens.Count = 0 Then
                _repositorioBase.Query(String.Format("UPDATE TBL_PEDIDOS SET VL_FCP_ST = 0 WHERE CD_PEDIDO = {0}", lancamento))
            End If

            For Each item In itens
                ' A missing or unconvertible CME code becomes 0 through ToInteger. The cabecalho
                ' flag is passed straight through to the service for each item.
                servicoFcp.CalcularImpostosFcpFcpSt(item.CodigoPedido, item.CodigoItem, item.CodigoMaterial, ToInteger(item.CodigoCme, 0), codigoCliente, Fcp.[Enum].OrigemLancamento.PedidoVenda, cabecalho)
            Next
        Catch ex As Exception
            ' The error text carries the method name so the report shows where the failure
            ' happened.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Copies one invoice (codigoLancamento) into the TMP_NFE_DANFE staging tables under the
    ''' current user's code, so that users working at the same time do not see each other's rows.
    ''' With limparTabelas False the user's earlier rows are kept, which lets a caller stage several
    ''' invoices in a row.
    ''' </summary>
    Public Sub GerarDadosDanfe(ByVal codigoLancamento As Integer, Optional limparTabelas As Boolean = True)
        ' Clears the user's rows from all five staging tables, including DEPENDENTES, although
        ' this method never refills that table.
        If limparTabelas = True Then
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PARCELAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_DEPENDENTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
        End If

        ' Each lookup returns the given default when no row is found. Tax regime and filial
        ' default to 0, while the document number and text settings default to Nothing.
        Dim cdTributacao As Integer = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_TRIBUTACAO FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Codigo_Empresa), 0, False)
        ' The invoice's document number is used later as a literal in the installments insert.
        Dim documento = retornarValorConsulta(Of String)(String.Format("SELECT NR_DOCUMENTO FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0}", codigoLancamento), Nothing, False)
        Dim filial = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_FILIAL FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0}", codigoLancamento), 0, False)
        Dim enderecoEntregaEmbalagem As String = retornarValorConsulta(Of String)(String.Format("SELECT DS_ENDERECO_ENTREGA_EMBALAGEM FROM TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", filial, Codigo_Empresa), Nothing, False)
        Dim nrCodigoProdutoNfe As String = retornarValorConsulta(Of String)(String.Format("SELECT NR_CODIGO_PRODUTO_NFE FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Codigo_Empresa), Nothing, False)
        ' SQL expression, not a value: it strips '.', '/', ',' and '-' from the pickup CPF/CNPJ
        ' inside the SELECT, so "12.345.678/0001-90" is stored as "12345678000190".
        Dim nrCpfCnpjRetirada As String = "REPLACE(REPLACE(REPLACE(REPLACE(NR_CPFCNPJ_CLIENTE_RETIRADA, '.', ''),'/', ''),',', ''), '-', '') AS NR_CPFCNPJ_CLIENTE_RETIRADA"

        ' Header row. CD_OPERACAO is fixed to 1, a null document becomes 0, and the emitter,
        ' client and carrier addresses are cut to 60 characters. DS_OBS receives the default
        ' message followed by the note's own observation, with nulls treated as empty.
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE(CD_USUARIO,       CD_LANCAMENTO, CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, DS_NUMERACAO_VOLUMES, CD_OPERACAO, NR_ORDEM_COMPRA, IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, NR_DOCUMENTO,            DS_EMITENTE, DS_ENDERECO_EMITENTE,                                           NR_CPFCNPJ_CLIENTE_RETIRADA, NR_IE_CLIENTE_RETIRADA, DS_BAIRRO_EMITENTE, NR_NUMERO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, DS_UF_EMITENTE, IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, DS_ENDERECO_CLIENTE,                                          DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_TRANSPORTADOR, DS_ENDERECO_TRANSPORTADOR,                                                DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, DS_OBS,                                     NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_BASE_ISS, Vl_ISS, NR_ALIQUOTA_TRIBUTOS_NF, VL_TRIBUTOS_NF, DS_HOME_PAGE_EMITENTE, NR_PLACA_REBOQUE, NR_PLACA_REBOQUE_EXTRA, NR_ANTT_REBOQUE, NR_ANTT_REBOQUE_EXTRA, DS_UF_PLACA_REBOQUE, DS_UF_PLACA_REBOQUE_EXTRA, NR_CHAVE_FSDA, VL_PIS, VL_COFINS, DS_BAIRRO_RETIRADA, NR_CEP_RETIRADA, DS_CIDADE_RETIRADA, DS_CLIENTE_RETIRADA, DS_UF_RETIRADA, NR_FONE_RETIRADA, CD_ASSINANTE, NR_CONTRATO, DT_INICIO_CONTRATO, DT_FIM_CONTRATO, NR_TERMINAL, NR_TERMINAL_ADICIONAL, NR_TIPO_UTILIZACAO, TIPO_UTILIZACAO, VL_FUST, VL_FUNTEL , VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, VL_DIFERIMENTO_CBS, VL_CBS) " &
            String.Format("SELECT	      		       {0}, CD_LANCAMENTO, CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, DS_NUMERACAO_VOLUMES, 1,           NR_ORDEM_COMPRA, IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, ISNULL(NR_DOCUMENTO, 0), DS_EMITENTE, SUBSTRING(DS_ENDERECO_EMITENTE, 1, 60) AS DS_ENDERECO_EMITENTE, {1},            NR_IE_CLIENTE_RETIRADA, DS_BAIRRO_EMITENTE, NR_NUMERO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, DS_UF_EMITENTE, IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, SUBSTRING(DS_ENDERECO_CLIENTE, 1, 60) AS DS_ENDERECO_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_TRANSPORTADOR, SUBSTRING(DS_ENDERECO_TRANSPORTADOR, 1, 60) AS DS_ENDERECO_TRANSPORTADOR, DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, ISNULL(DS_MENSAGEM,'') + ISNULL(DS_OBS,''), NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_BASE_ISS, Vl_ISS, NR_ALIQUOTA_TRIBUTOS_NF, VL_TRIBUTOS_NF, DS_HOME_PAGE_EMITENTE, NR_PLACA_REBOQUE, NR_PLACA_REBOQUE_EXTRA, NR_ANTT_REBOQUE, NR_ANTT_REBOQUE_EXTRA, DS_UF_PLACA_REBOQUE, DS_UF_PLACA_REBOQUE_EXTRA, NR_CHAVE_FSDA, VL_PIS, VL_COFINS, DS_BAIRRO_RETIRADA, NR_CEP_RETIRADA, DS_CIDADE_RETIRADA, DS_CLIENTE_RETIRADA, DS_UF_RETIRADA, NR_FONE_RETIRADA, CD_ASSINANTE, NR_CONTRATO, DT_INICIO_CONTRATO, DT_FIM_CONTRATO, NR_TERMINAL, NR_TERMINAL_ADICIONAL, NR_TIPO_UTILIZACAO, TIPO_UTILIZACAO, VL_FUST, VL_FUNTTEL, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, VL_DIFERIMENTO_CBS, VL_CBS FROM DBO.SRE_NFE_FATURAMENTO_DANFE WHERE (CD_LANCAMENTO = {2})", Codigo_Usuario, nrCpfCnpjRetirada, codigoLancamento))

        ' Product rows; their SELECT is built by ObterSqlNfeFaturamentoDanfeProduto from the
        ' company's product-code setting, the filial's delivery/packaging address and the tax
        ' regime.
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR,     NR_CODIGO_PRODUTO_NFE, CD_CME, CD_NCM,      DS_ENDERECO_ENTREGA_EMBALAGEM,      DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_MATERIAL,                    DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST, VL_IPI, AL_ICMS, AL_IPI, NR_ALIQUOTA_TRIBUTOS_NF, VL_TRIBUTOS_NF, NR_TIPO_OPERACAO, DS_CHASSI, NR_COR, DS_COR, NR_POTENCIA, NR_CILINDRADAS, NR_PESO_LIQUIDO, NR_PESO_BRUTO, NR_SERIE, NR_TIPO_COMBUSTIVEL, NR_MOTOR, NR_CAPACIDADE_TRACAO, NR_DISTANCIA_EIXOS, NR_ANO_MODELO, NR_ANO_FABRICACAO, NR_TIPO_PINTURA, NR_TIPO_VEICULO, NR_ESPECIE_VEICULO, NR_CONDICAO_CHASSI, NR_CONDICAO_VEICULO, NR_CODIGO_MARCA, NR_CODIGO_COR, NR_CAPACIDADE_LOTACAO, DS_RESTRICAO, X_VEICULOS_NOVOS_NFE, VL_DESCONTO_ITEM) " & ObterSqlNfeFaturamentoDanfeProduto(codigoLancamento, nrCodigoProdutoNfe, enderecoEntregaEmbalagem, cdTributacao))

        ' Service rows go into the same products table. CD_SERVICO is stored as CD_MATERIAL, the
        ' description is cut to 120 characters, the packaging address is left empty, and the
        ' discount is the item discount plus its share of the prorated discount.
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS(CD_USUARIO,          CD_LANCAMENTO, CD_MATERIAL, CD_CME, CD_NCM, DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_MATERIAL,                   DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_ENDERECO_ENTREGA_EMBALAGEM, DS_INFO_ADICIONAL_NFE, VL_DESCONTO_ITEM) SELECT 				                     " & Codigo_Usuario & " , CD_LANCAMENTO, CD_SERVICO,  CD_CME, CD_NCM, DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, SUBSTRING(DS_SERVICO, 1, 120), DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, '',                            DS_INFO_ADICIONAL_NFE, VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO FROM DBO.SRE_NFE_FATURAMENTO_DANFE_SERVICOS WHERE (CD_LANCAMENTO = " & codigoLancamento & ")")

        ' Only installments flagged X_DETALHAR_PARCELAS_XML_NFE = 1 are staged. A blank document
        ' number is written as 0; VB's Trim and "=" treat Nothing as "", so a missing number also
        ' becomes 0.
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PARCELAS(CD_LANCAMENTO,     CD_USUARIO,         VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS,     NR_DOCUMENTO) " &
                    "SELECT 				                CD_LANCAMENTO, " & Codigo_Usuario & ", VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS, " & IIf(Trim(documento) = "", "0", documento) & " FROM DBO.SEL_NOTAS_FATURAMENTO_PARCELAS WHERE (CD_LANCAMENTO =" & codigoLancamento & ")" &
                    " AND (X_DETALHAR_PARCELAS_XML_NFE = 1)")

        ' Copies the invoice's standard messages unchanged, keyed by the same user and launch.
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO(CD_USUARIO,         CD_LANCAMENTO, DS_MENSAGEM) " &
                    "SELECT 				                    " & Codigo_Usuario & ", CD_LANCAMENTO, DS_MENSAGEM FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS WHERE (CD_LANCAMENTO =" & codigoLancamento & ")")
    End Sub

    ''' <summary>
    ''' Builds a query over one issued note's items, grouped by each distinct SENAR/FUNRURAL flag
    ''' and rate pair, with summed SENAR, FUNRURAL and item totals. Because flags sort descending, a
    ''' group that charges SENAR wins: items of 1000 with X_SENAR = 1 and items of 500 with X_SENAR
    ''' = 0 return the 1000 group only.
    ''' </summary>
    Private Function BuscarInformacoesDadosSenarFunrural(codigoLancameno As Integer) As String
        Dim sql As New Text.StringBuilder

        ' The aliases calculaSenar, aliquotaSenar, valorSenar and totalItem are the member names
        ' GerarMensagemObservacaoSenar reads from the result.
        sql.AppendLine("SELECT TOP 1 TBL_CME.X_SENAR as calculaSenar,")
        sql.AppendLine("	   TBL_CME.X_FUNRURAL as calculaFunrural,")
        sql.AppendLine("	   TBL_NOTAS_EMITIDAS_ITENS.AL_SENAR as aliquotaSenar,")
        sql.AppendLine("	   TBL_NOTAS_EMITIDAS_ITENS.AL_FUNRURAL as aliquotaFunrural,")
        sql.AppendLine("	   ISNULL(SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_SENAR),0) as valorSenar,")
        sql.AppendLine("	   ISNULL(SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_FUNRURAL),0) as valorFunrural,")
        sql.AppendLine("	   ISNULL(SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_TOTAL),0) AS totalItem")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS_ITENS")
        sql.AppendLine("INNER JOIN TBL_CME ON TBL_CME.CD_CME = TBL_NOTAS_EMITIDAS_ITENS.CD_CME")
        sql.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA")
        ' The inner join to TBL_NOTAS_EMITIDAS keeps only items whose note header exists.
        sql.AppendLine($"WHERE TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = {codigoLancameno}")
        sql.AppendLine("GROUP BY TBL_CME.X_SENAR, TBL_NOTAS_EMITIDAS_ITENS.AL_SENAR,")
        sql.AppendLine("         TBL_CME.X_FUNRURAL, TBL_NOTAS_EMITIDAS_ITENS.AL_FUNRURAL")
        ' TOP 1 keeps a single group. X_SENAR and X_FUNRURAL both sort DESC.
        sql.AppendLine("ORDER BY TBL_CME.X_SENAR DESC, TBL_CME.X_FUNRURAL DESC")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Builds a query that returns one row per distinct royalty rate on the note, each with its
    ''' summed royalty value and item total.
    ''' </summary>
    Private Function BuscarInformacoesRoyaltie(codigoLancamento As Integer) As String
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT AL_ROYALTIE as AliquotaRoyaltie,")
        sql.AppendLine("       SUM(VL_ROYALTIE) as ValorRoyaltie,")
        sql.AppendLine("       SUM(VL_TOTAL) as ValorItens")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS_ITENS ")
        sql.AppendLine($"WHERE CD_NOTA = {codigoLancamento}")
        sql.AppendLine("GROUP BY AL_ROYALTIE")

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Puts a one-line SENAR summary into the note's DS_OBS, replacing any earlier summary instead
    ''' of adding a second one. Nothing happens unless the first SENAR group has calculaSenar set,
    ''' and errors are reported under "Outras Notas".
    ''' </summary>
    Public Sub GerarMensagemObservacaoSenar(codigoLancamento As Integer)
        Try
            Dim sqlSenar As String = BuscarInformacoesDadosSenarFunrural(codigoLancamento)
            ' Returns the single row chosen by the TOP 1 query, whose members are read by their
            ' SQL aliases.
            Dim senarFunrural = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(sqlSenar.ToString)
            Dim mensagemSenar As New Text.StringBuilder
            Dim observacao As String = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_OBS FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {codigoLancamento}")

            ' Leaves the observation unchanged when the note has no SENAR-flagged item, whether
            ' the flag is null or false.
            If IsNothing(senarFunrural.calculaSenar) OrElse Not senarFunrural.calculaSenar Then
                Exit Sub
            End If
            ' Values are formatted with the default ToString of whatever types the query returned.
            mensagemSenar.Append($" Base de Calculo Senar {senarFunrural.totalItem} Aliquota {senarFunrural.aliquotaSenar} Valor Senar {senarFunrural.valorSenar}.")
            ' A null DS_OBS also takes this branch, because VB string equality treats Nothing as
            ' "". The summary then becomes the whole observation.
            If observacao = "" Then
                observacao = mensagemSenar.ToString()
                AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
            ElseIf observacao = mensagemSenar.ToString() Then
                Exit Sub
            Else
                ' "Base de Calculo Senar" marks an earlier summary. If it is absent, the new
                ' summary is appended on its own line after the existing text.
                Dim inicioObservacaoSenar As Integer = observacao.IndexOf("Base de Calculo Senar")
                If inicioObservacaoSenar = -1 Then
                    observacao = observacao & vbCrLf & mensagemSenar.ToString()
                    AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
                Else
                    ' The last part of the old summary starts at the first "Valor Senar " in the
                    ' text.
                    Dim finalObservacaoSenar As Integer = observacao.IndexOf("Valor Senar ")

                    ' The span replaced runs from the marker to the end of the old value. Its
                    ' length is finalObservacaoSenar + len("Valor Senar " + value) -
                    ' inicioObservacaoSenar. For example, with "Base..." at 10, "Valor Senar " at
                    ' 40 and value "2.00.", the length is 40 + 17 - 10 = 47. Replace swaps every
                    ' occurrence of that exact text.
                    observacao = observacao.Replace(observacao.Substring(inicioObservacaoSenar, (finalObservacaoSenar + (String.Format("Valor Senar {0}", ObterValorSenarObservacao(finalObservacaoSenar, observacao)).Length) - inicioObservacaoSenar)),
                                mensagemSenar.ToString())

                    AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
                End If
            End If
        Catch ex As Exception
            ' Failures are only reported. Earlier successful writes through
            ' AtualizarObservacaoSenarFunrural are not undone.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "Outras Notas", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the old SENAR value: the text after "Valor Senar " (12 characters) up to the next
    ''' CrLf, or to the end when none follows. This includes any trailing period, so "Valor Senar
    ''' 2.00." + CrLf + "x" gives "2.00.".
    ''' </summary>
    Private Function ObterValorSenarObservacao(finalObservacao As Integer, observacao As String) As String
        Dim finalValorSenar As Integer

        ' Searches only the remainder after the label, so the CrLf index found is already a length
        ' relative to the value's start.
        finalValorSenar = observacao.Substring(finalObservacao + "Valor Senar ".Length,
                                                       observacao.Length - (finalObservacao + "Valor Senar ".Length)).IndexOf(vbCrLf)

        ' With no CrLf (-1), the value runs to the end of the observation.
        Return observacao.Substring(finalObservacao + "Valor Senar ".Length,
                            If(finalValorSenar <> -1, finalValorSenar, observacao.Length - (finalObservacao + "Valor Senar ".Length)))
    End Function

End Module
