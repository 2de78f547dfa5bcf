' Keeps a royalty sentence and a Funrural sentence up to date inside an issued note's observation
' text, and builds the SQL that copies an "outras notas" invoice into the DANFE staging table. The
' two Gerar methods follow one pattern: query the computed values, format one sentence, then write
' it into an empty observation, append it on a new line, or splice it over the earlier sentence of
' the same kind. The Obter...Observacao helpers find where that earlier sentence's value ends.
' Every write goes through AtualizarObservacaoSenarFunrural, which updates DS_OBS and then calls
' GravarMD5 for the same note row. The DANFE query builder gets the import-document flag and the
' FCP total from the two helpers at the end.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.DBO

Partial Module Funcoes

    ''' <summary>
    ''' Writes or refreshes the royalty sentence in the observation of note codigoLancamento. The
    ''' note is left untouched when there is no positive royalty value or when the observation
    ''' already equals the new sentence.
    ''' </summary>
    Public Sub GerarMensagemObservacaoRoyaltie(codigoLancamento As Integer)
        ' Declared as Object, so ValorRoyaltie, ValorItens and AliquotaRoyaltie are resolved late,
        ' at run time. A missing member raises an exception, which the Catch below reports.
        Dim dataTable As Object
        Try
            Dim consultaRoyaltie As String = BuscarInformacoesRoyaltie(codigoLancamento)
            dataTable = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(consultaRoyaltie)
            Dim mensagemObs As New StringBuilder
            Dim posicaoMensagemRoyaltie, posicaoFimMensagemRoyaltie As Integer
            ' The current observation is read before the royalty check, so it reflects the stored
            ' row at the moment this method runs.
            Dim observacao = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_OBS FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {codigoLancamento}")
            ' OrElse short-circuits, so the comparison with zero is skipped when the value is
            ' Nothing. A royalty of 0 or less leaves the observation unchanged.
            If IsNothing(dataTable.ValorRoyaltie) OrElse dataTable.ValorRoyaltie <= 0 Then
                Exit Sub
            End If
            ' The sentence starts with a space and ends with a period. The Trim in
            ' AtualizarObservacaoSenarFunrural removes that space only from the start of the whole
            ' stored text.
            mensagemObs.Append($" Base de Calculo Royaltie {dataTable.ValorItens} Aliquota {dataTable.AliquotaRoyaltie} Valor Royaltie {dataTable.ValorRoyaltie}.")
            ' An empty observation simply becomes the sentence, with no line break in front of it.
            If observacao = "" Then
                observacao = mensagemObs.ToString
                AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
                Exit Sub
            End If
            If observacao = mensagemObs.ToString Then
                Exit Sub
            End If
            ' The marker text is the fixed start of the sentence built above, so a sentence
            ' written by an earlier run can be found again here.
            posicaoMensagemRoyaltie = observacao.IndexOf("Base de Calculo Royaltie")
            ' If no earlier royalty sentence is present, the new one is added on its own line and
            ' the existing text is kept.
            If posicaoMensagemRoyaltie = -1 Then
                observacao = observacao & vbNewLine & mensagemObs.ToString
                AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
                Exit Sub
            End If
            ' Finds the label that precedes the old value. Its position is the anchor that
            ' ObterValorRoyaltieObservacao uses to read that value.
            posicaoFimMensagemRoyaltie = observacao.IndexOf("Valor Royaltie ")
            ' The old sentence runs from the marker to the end of its value, which stops at the
            ' next line break or at the end of the text. Example: "Base de Calculo Royaltie 100
            ' Aliquota 2 Valor Royaltie 2.00." has the marker at 0, the label at 40 and the value
            ' "2.00." (period included), so the length is 40+20-0=60, the whole string. Replace
            ' then swaps every copy of that substring for the new sentence.
            observacao = observacao.Replace(observacao.Substring(posicaoMensagemRoyaltie, posicaoFimMensagemRoyaltie + $"Valor Royaltie {ObterValorRoyaltieObservacao(posicaoFimMensagemRoyaltie, observacao)}".Length - posicaoMensagemRoyaltie), mensagemObs.ToString)
            AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
        Catch ex As Exception
            ' Any failure is reported with the method name under the "Outras Notas" context and
            ' does not reach the caller. In that case the observation may not have been updated.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                               Reflection.MethodBase.GetCurrentMethod.Name,
                               "Outras Notas")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the royalty method, but gated on the calculaFunrural flag rather than on a
    ''' positive value, and using the Funrural marker and label.
    ''' </summary>
    Public Sub GerarMensagemObservacaoFunrural(codigoLancamento As Integer)
        Dim dataTable As Object
        Try
            Dim consultaSenarFunrural As String = BuscarInformacoesDadosSenarFunrural(codigoLancamento)
            dataTable = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(consultaSenarFunrural.ToString)
            Dim mensagemObs As New StringBuilder
            Dim posicaoMensagemFunrural, posicaoFimMensagemFunrural As Integer
            Dim observacao = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_OBS FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {codigoLancamento}")
            ' A missing flag or a False flag means Funrural is not calculated for this note, so
            ' the observation is left as it is.
            If IsNothing(dataTable.calculaFunrural) OrElse Not dataTable.calculaFunrural Then
                Exit Sub
            End If
            ' The fields come from the late-bound result of BuscarInformacoesDadosSenarFunrural.
            ' The sentence has the same leading space and trailing period as the royalty one.
            mensagemObs.Append($" Base de Calculo Funrural {dataTable.totalItem} Aliquota {dataTable.aliquotaFunrural} Valor Funrural {dataTable.valorFunrural}.")
            If observacao = "" Then
                observacao = mensagemObs.ToString
                AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
                Exit Sub
            End If
            If observacao = mensagemObs.ToString Then
                Exit Sub
            End If
            ' Only the Funrural marker is searched, so a royalty sentence in the same observation
            ' stays intact, and the reverse holds in the royalty method.
            posicaoMensagemFunrural = observacao.IndexOf("Base de Calculo Funrural")
            If posicaoMensagemFunrural = -1 Then
                observacao = observacao & vbNewLine & mensagemObs.ToString
                AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
                Exit Sub
            End If
            posicaoFimMensagemFunrural = observacao.IndexOf("Valor Funrural ")
            ' Replaces the span from the marker to the end of the old Funrural value, found
            ' through ObterValorFunruralObservacao, with the freshly formatted sentence. The
            ' length is computed exactly as in the royalty case.
            observacao = observacao.Replace(observacao.Substring(posicaoMensagemFunrural, posicaoFimMensagemFunrural + $"Valor Funrural {ObterValorFunruralObservacao(posicaoFimMensagemFunrural, observacao)}".Length - posicaoMensagemFunrural), mensagemObs.ToString)
            AtualizarObservacaoSenarFunrural(observacao, codigoLancamento)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                               Reflection.MethodBase.GetCurrentMethod.Name,
                               "Outras Notas")
        End Try
    End Sub

    ''' <summary>
    ''' finalObservacao must be the index of "Valor Funrural " in observacao. A value of -1 or an
    ''' index near the end makes Substring throw, and the caller's Catch handles it.
    ''' </summary>
    Private Function ObterValorFunruralObservacao(finalObservacao As Integer, observacao As String) As String
        Dim textoValorFunrural As String = observacao.Substring(finalObservacao + "Valor Funrural ".Length, observacao.Length - (finalObservacao + "Valor Funrural ".Length))
        Dim posicaoQuebradeLinha As Integer = textoValorFunrural.IndexOf(vbNewLine)
        ' posicaoQuebradeLinha is measured inside the text that follows the label, so it can be
        ' used directly as a length. Example: after the label, "1.50." + vbNewLine + "x" gives 5,
        ' so the result is "1.50.". With no line break, the value runs to the end of the text.
        Dim valorFunrural As String = observacao.Substring((finalObservacao + "Valor Funrural ".Length), If(posicaoQuebradeLinha = -1, observacao.Length - (finalObservacao + "Valor Funrural ".Length), posicaoQuebradeLinha))
        Return valorFunrural
    End Function

    ''' <summary>
    ''' Mirror of ObterValorFunruralObservacao for the "Valor Royaltie " label. It returns the text
    ''' after that label up to the first line break or the end.
    ''' </summary>
    Private Function ObterValorRoyaltieObservacao(finalObservacao As Integer, observacao As String) As String
        Dim textoValorRoyaltie As String = observacao.Substring(finalObservacao + "Valor Royaltie ".Length, observacao.Length - (finalObservacao + "Valor Royaltie ".Length))
        Dim posicaoQuebradeLinha As Integer = textoValorRoyaltie.IndexOf(vbNewLine)
        Dim valorRoyaltie As String = observacao.Substring((finalObservacao + "Valor Royaltie ".Length), If(posicaoQuebradeLinha = -1, observacao.Length - (finalObservacao + "Valor Royaltie ".Length), posicaoQuebradeLinha))
        Return valorRoyaltie
    End Function

    ''' <summary>
    ''' Shared persistence step for both the royalty and Funrural sentences. It is always given the
    ''' complete new observation, not just the changed sentence.
    ''' </summary>
    Private Sub AtualizarObservacaoSenarFunrural(textoObservacao As String, codigoLancamento As Integer)
        ' Trim removes the leading space of a freshly built sentence. Doubling single quotes keeps
        ' the text a valid T-SQL string literal inside the concatenated UPDATE.
        ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '{Trim(textoObservacao).Replace("'", "''")}' WHERE CD_NOTA = {codigoLancamento}")
        ' Runs right after the UPDATE with the same CD_NOTA filter and table name, so it acts on
        ' the row that was just changed.
        Call GravarMD5($"CD_NOTA = {codigoLancamento}", "TBL_NOTAS_EMITIDAS")
    End Sub

    ''' <summary>
    ''' Returns, as a string, an INSERT ... SELECT that loads the DANFE data of one "outras notas"
    ''' entry into TMP_NFE_DANFE, stamped with the current user's code.
    ''' </summary>
    Private Function RetornarPesquisaDanfeOutrasNotas(CodigoLancamento As Integer)
        Dim sql As New StringBuilder
        ' Fetches one CD_MATERIAL of the note, or 0 if there is no item. The AL_FUNRURAL subquery
        ' uses it together with CD_ITEM = 1.
        Dim itemPrincipal As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_MATERIAL FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = {CodigoLancamento}", 0)

        Dim mensagemNotaPredominante As String = ""
        ' INSERT ... SELECT maps columns by position. A column added to or removed from this list
        ' needs a matching expression at the same place in the SELECT below.
        sql.AppendLine("INSERT INTO DBO.TMP_NFE_DANFE(CD_USUARIO, CD_LANCAMENTO, CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, DS_NUMERACAO_VOLUMES, CD_OPERACAO, IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, NR_DOCUMENTO, DS_EMITENTE, DS_ENDERECO_EMITENTE, NR_NUMERO_EMITENTE, DS_BAIRRO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, DS_UF_EMITENTE, IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, DS_ENDERECO_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, DS_TRANSPORTADOR, DS_ENDERECO_TRANSPORTADOR, DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, DS_OBS, NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_ROYALTIE, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, Vl_ISS, DS_HOME_PAGE_EMITENTE, PR_COTA_CAPITAL_FUNRURAL, VL_FUNRURAL, AL_FUNRURAL, NR_PLACA_REBOQUE, NR_PLACA_REBOQUE_EXTRA, NR_ANTT_REBOQUE, NR_ANTT_REBOQUE_EXTRA, DS_UF_PLACA_REBOQUE, DS_UF_PLACA_REBOQUE_EXTRA, NR_CHAVE_FSDA, CD_ASSINANTE, NR_CONTRATO, DT_INICIO_CONTRATO, DT_FIM_CONTRATO, NR_TERMINAL, NR_TERMINAL_ADICIONAL, NR_TIPO_UTILIZACAO, TIPO_UTILIZACAO, VL_FUST,  VL_FUNTEL, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, VL_DIFERIMENTO_CBS, VL_CBS)")

        ' The user code is written into the SQL as a literal, so each user's staged rows are
        ' tagged with their own code.
        sql.AppendLine($"SELECT {Variaveis.Codigo_Usuario},")
        sql.AppendLine("       OUTRAS_NOTAS.CD_LANCAMENTO,")
        sql.AppendLine("       CD_STATUS_NFE_RETORNO,")
        sql.AppendLine("       NR_TIPO_NFE,")
        sql.AppendLine("       NR_SERIE_DANFE,")
        sql.AppendLine("       DS_NUMERACAO_VOLUMES,")
        sql.AppendLine("       OUTRAS_NOTAS.CD_OPERACAO,")
        sql.AppendLine("       IM_LOGOMARCA,")
        sql.AppendLine(vbTab & "    CD_CLIENTE,")
        sql.AppendLine("       DS_CLIENTE,")
        sql.AppendLine("       DS_EMAIL_EMITENTE,")
        sql.AppendLine("       NR_DDD_EMITENTE,")
        sql.AppendLine("       ISNULL(OUTRAS_NOTAS.NR_DOCUMENTO, 0),")
        sql.AppendLine("       DS_EMITENTE,")
        sql.AppendLine(vbTab & "    SUBSTRING(DS_ENDERECO_EMITENTE, 1, 60) AS DS_ENDERECO_EMITENTE,")
        sql.AppendLine(vbTab & "    NR_NUMERO_EMITENTE,")
        sql.AppendLine("       DS_BAIRRO_EMITENTE,")
        sql.AppendLine("       NR_TELEFONE_EMITENTE,")
        sql.AppendLine("       DS_CIDADE_EMITENTE,")
        sql.AppendLine("       DS_UF_EMITENTE,")
        sql.AppendLine("       IM_CODIGO_BARRAS,")
        sql.AppendLine("       NR_IE_EMITENTE,")
        sql.AppendLine("       NR_IE_SUBSTITUTO_EMITENTE,")
        sql.AppendLine("       NR_INSCMUNICIPAL_EMITENTE,")
        sql.AppendLine("       NR_CPFCNPJ_EMITENTE,")
        ' Each ISNULL pair uses the first column when it is not null and otherwise falls back to
        ' the client's own field. The address is also cut to 60 characters.
        sql.AppendLine("       SUBSTRING(ISNULL(DS_ENDERECO,DS_ENDERECO_CLIENTE), 1, 60) AS DS_ENDERECO_CLIENTE,")
        sql.AppendLine("       ISNULL(DS_DESCRICAO,DS_COMPLEMENTO_CLIENTE),")
        sql.AppendLine("       ISNULL(DS_BAIRRO,DS_BAIRRO_CLIENTE),")
        sql.AppendLine("       NR_CEP_FILIAL,")
        sql.AppendLine("       ISNULL(DS_CEP,NR_CEP_CLIENTE),")
        sql.AppendLine("       ISNULL(NR_NUMERO,NR_NUMERO_CLIENTE),")
        sql.AppendLine("       NR_DDD_CLIENTE,")
        sql.AppendLine("       NR_TELEFONE_CLIENTE,")
        sql.AppendLine("       ISNULL(DS_CIDADE,DS_CIDADE_CLIENTE),")
        sql.AppendLine("       DS_UF_CLIENTE,")
        sql.AppendLine("       NR_CPFCNPJ_CLIENTE,")
        sql.AppendLine("       ISNULL(DS_INSCRICAOPRODUTOR,NR_IE_CLIENTE),")
        sql.AppendLine("       DS_TRANSPORTADOR,")
        sql.AppendLine("       SUBSTRING(DS_ENDERECO_TRANSPORTADOR, 1, 60) AS DS_ENDERECO_TRANSPORTADOR,")
        sql.AppendLine("       DS_BAIRRO_TRANSPORTADOR,")
        sql.AppendLine("       NR_NUMERO_TRANSPORTADOR,")
        sql.AppendLine("       DS_CIDADE_TRANSPORTADOR,")
        sql.AppendLine("       DS_UF_TRANSPORTADOR,")
        sql.AppendLine("       NR_CPFCNPJ_TRANSPORTADOR,")
        sql.AppendLine("       NR_IE_TRANSPORTADOR,")
        ' mensagemNotaPredominante is empty here, so the observation column receives DS_MENSAGEM
        ' followed directly by DS_OBS. A null in either one becomes an empty string.
        sql.AppendLine($"      ISNULL(OUTRAS_NOTAS.DS_MENSAGEM,'') {If(mensagemNotaPredominante <> "", mensagemNotaPredominante, " + ISNULL(OUTRAS_NOTAS.DS_OBS,'')")},")
        sql.AppendLine("       NR_PROTOCOLO_NFE,")
        sql.AppendLine("       DT_PROTOCOLO_NFE,")
        sql.AppendLine("       OUTRAS_NOTAS.CD_FRETE,")
        sql.AppendLine("       NR_ANTT,")
        sql.AppendLine("       NR_PLACA,")
        sql.AppendLine("       OUTRAS_NOTAS.DS_UF_PLACA,")
        sql.AppendLine("       OUTRAS_NOTAS.DS_ESPECIE,")
        sql.AppendLine("       OUTRAS_NOTAS.DS_MARCA,")
        sql.AppendLine("       OUTRAS_NOTAS.NR_QUANTIDADE,")
        sql.AppendLine("       NR_PESO_BRUTO,")
        sql.AppendLine("       OUTRAS_NOTAS.NR_PESO_LIQUIDO,")
        sql.AppendLine("       NR_CHAVE_NFE,")
        sql.AppendLine("       OUTRAS_NOTAS.DT_EMISSAO,")
        sql.AppendLine("       OUTRAS_NOTAS.DT_SAIDA,")
        sql.AppendLine("       OUTRAS_NOTAS.HR_SAIDA,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_FRETE,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_SEGURO,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_OUTRAS,")
        sql.AppendLine("       VL_DESCONTO,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_ROYALTIE,")
        sql.AppendLine("       VL_PRODUTOS,")
        sql.AppendLine("       VL_SERVICOS,")
        ' For notes whose document type is flagged as an import, the total is computed without
        ' insurance and freight.
        If VerificaTipoDocumentoNotaImportacao(CodigoLancamento) Then
            ' The FCP total is formatted with the current culture, and a comma decimal separator
            ' is turned into a period for the SQL literal, so 12,34 becomes 12.34. The AFRMM
            ' amount is added only when X_AFRMM_TOTAL_NF = 1.
            sql.AppendLine($"      (OUTRAS_NOTAS.VL_TOTAL - (VL_SEGURO + VL_FRETE) + CONVERT(DECIMAL(18,2),{BuscarValorTotalFcp(CodigoLancamento).ToString.Replace(",", ".")})) + (CASE WHEN X_AFRMM_TOTAL_NF=1 THEN VL_ADICIONAL_FRETE_RENOVACAO_MARINHA ELSE 0 END) AS VL_TOTAL,")
        Else
            ' Non-import total: the stored VL_TOTAL plus the FCP total, plus AFRMM when its flag
            ' is set.
            sql.AppendLine($"      OUTRAS_NOTAS.VL_TOTAL + CONVERT(DECIMAL(18,2),{BuscarValorTotalFcp(CodigoLancamento).ToString.Replace(",", ".")}) + (CASE WHEN X_AFRMM_TOTAL_NF=1 THEN VL_ADICIONAL_FRETE_RENOVACAO_MARINHA ELSE 0 END) AS VL_TOTAL,")
        End If
        sql.AppendLine("       OUTRAS_NOTAS.VL_BASE_ICMS,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_BASE_ICMS_SUBST,")
        sql.AppendLine("       OUTRAS_NOTAS.Vl_ICMS,")
        sql.AppendLine("       OUTRAS_NOTAS.Vl_ICMS_SUBST,")
        sql.AppendLine("       OUTRAS_NOTAS.Vl_IPI,")
        sql.AppendLine("       OUTRAS_NOTAS.Vl_ISS,")
        sql.AppendLine("       DS_HOME_PAGE_EMITENTE,")
        sql.AppendLine("       PR_COTA_CAPITAL_FUNRURAL,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_FUNRURAL,")
        ' Takes the Funrural rate from item 1 when that item's material matches itemPrincipal.
        ' Otherwise the rate is 0.
        sql.AppendLine("       ISNULL((SELECT AL_FUNRURAL")
        sql.AppendLine("        FROM TBL_NOTAS_EMITIDAS_ITENS")
        sql.AppendLine($"        WHERE CD_NOTA = {CodigoLancamento} and CD_MATERIAL = {itemPrincipal} AND CD_ITEM = 1), 0) AS AL_FUNRURAL,")
        sql.AppendLine("        NR_PLACA_REBOQUE,")
        sql.AppendLine("        NR_PLACA_REBOQUE_EXTRA,")
        sql.AppendLine("        NR_ANTT_REBOQUE,")
        sql.AppendLine("        NR_ANTT_REBOQUE_EXTRA,")
        sql.AppendLine("        DS_UF_PLACA_REBOQUE,")
        sql.AppendLine("        DS_UF_PLACA_REBOQUE_EXTRA,")
        sql.AppendLine("        NR_CHAVE_FSDA, ")
        sql.AppendLine("       CD_ASSINANTE,")
        sql.AppendLine("       NR_CONTRATO,")
        sql.AppendLine("       DT_INICIO_CONTRATO,")
        sql.AppendLine("       DT_FIM_CONTRATO,")
        sql.AppendLine("       NR_TERMINAL,")
        sql.AppendLine("       NR_TERMINAL_ADICIONAL,")
        sql.AppendLine("       NR_TIPO_UTILIZACAO,")
        sql.AppendLine("       TIPO_UTILIZACAO,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_FUST,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_FUNTTEL,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_BASE_IMPOSTO_SELETIVO,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_IMPOSTO_SELETIVO,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_BASE_IBS_MUNICIPAL,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_DIFERIMENTO_IBS_MUNICIPAL,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_IBS_MUNICIPAL,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_BASE_IBS_ESTADUAL,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_DIFERIMENTO_IBS_ESTADUAL,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_IBS_ESTADUAL,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_BASE_CBS,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_DIFERIMENTO_CBS,")
        sql.AppendLine("       OUTRAS_NOTAS.VL_CBS")
        sql.AppendLine("FROM DBO.SRE_NFE_OUTRAS_NOTAS_DANFE AS OUTRAS_NOTAS")
        ' The inner joins to the items and their CME produce one SELECT row for each matching item
        ' row, so a note can insert several staging rows.
        sql.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS_ITENS AS NOTAITEM ON NOTAITEM.CD_NOTA = OUTRAS_NOTAS.CD_LANCAMENTO")
        sql.AppendLine("INNER JOIN TBL_CME AS NATUREZA ON NATUREZA.CD_CME = NOTAITEM.CD_CME")
        ' The producer inscription and its city are left joins, so notes without a productive unit
        ' still produce rows, and the ISNULL fallbacks above then apply.
        sql.AppendLine("LEFT JOIN TBL_CLIENTES_INSCRICOES_PRODUTOR AS INSCRICAO_PRODUTOR ON INSCRICAO_PRODUTOR.CD_ID = OUTRAS_NOTAS.CD_UNIDADE_PRODUTIVA")
        sql.AppendLine("LEFT JOIN TBL_ENDERECO_CIDADES AS CIDADE_PRODUTOR ON CIDADE_PRODUTOR.CD_CIDADE = INSCRICAO_PRODUTOR.CD_CIDADE")
        ' Declaration rows are matched per item number. The left join keeps items that have no
        ' import declaration.
        sql.AppendLine("LEFT JOIN TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO AS IMPORTACAO ON IMPORTACAO.CD_NOTA = OUTRAS_NOTAS.CD_LANCAMENTO AND IMPORTACAO.CD_ITEM_NF = NOTAITEM.CD_ITEM")
        sql.AppendLine($"WHERE (OUTRAS_NOTAS.CD_LANCAMENTO = {CodigoLancamento})")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Reads the X_NOTA_IMPORTACAO flag of the note's document type. The DANFE total uses this flag
    ''' to choose its formula.
    ''' </summary>
    Private Function VerificaTipoDocumentoNotaImportacao(codigoLancamento As Integer) As Boolean
        Dim sql As New StringBuilder()
        sql.AppendLine("SELECT TIPO_DOCUMENTO.X_NOTA_IMPORTACAO")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS NOTA")
        sql.AppendLine("INNER JOIN TBL_TIPO_DOCUMENTOS TIPO_DOCUMENTO ON TIPO_DOCUMENTO.CD_TIPODOCUMENTO = NOTA.CD_TIPODOCUMENTO")
        sql.AppendLine($"WHERE CD_NOTA = {codigoLancamento}")

        ' False is passed as the second argument of retornarValorConsulta, next to the query.
        Return retornarValorConsulta(Of Boolean)(sql.ToString, False)
    End Function

    ''' <summary>
    ''' Builds a FaturamentoRepositorio on the shared base repository instance and returns its FCP
    ''' total for the note. The DANFE VL_TOTAL expression embeds this value as a literal.
    ''' </summary>
    Private Function BuscarValorTotalFcp(codigoLancamento As Integer) As Decimal
        Dim repositorioNota As New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Return repositorioNota.ObterValorTotalFcpOutrasNotas(codigoLancamento)
    End Function

End Module
