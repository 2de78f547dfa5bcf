' Builds the SQL text that turns a quotation into a sales note: a header INSERT for
' TBL_NOTAS_FATURAMENTO from the form's fields and a few configuration lookups, and an INSERT ...
' SELECT per item that copies the current user's row from TMP_IMPORTAR_LANCAMENTOS into
' TBL_NOTAS_FATURAMENTO_ITENS. Both build a dictionary from column name to SQL fragment, so every
' value must already be a literal, NULL or server expression. The Formatar* and IsNumerico helpers
' produce those fragments. After the note exists, its payments are copied from the quotation, and
' a separate routine moves the quotation to the flowchart's final situation.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento

''' <summary>
''' The scripts that copy the quotation into a sales note (header and items) and the copy of its
''' payments, as the counter quotation (frm_Orcamentos_Balcao) generates them; the items also carry
''' the average cost the quotation screen passes.
''' </summary>
Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "NFE"

    ''' <summary>
    ''' codigoSerieNotaFiscal goes into the script unchanged, so the caller must pass it already
    ''' SQL-ready. The note starts with CD_STATUS 1 and origin OR.
    ''' </summary>
    Private Function GerarScriptSqlInserirDadosCabecalhoNotasFaturamento(codigoSerieNotaFiscal As String) As String
        Dim campos = New Dictionary(Of String, Object)
        ' One flag read decides both DT_SAIDA and HR_SAIDA. When it is off, both helpers return ""
        ' and FormatarTexto turns that into NULL.
        Dim atualizarDataHoraSaidaServidor_Filial As Boolean = IsAtualizarDataHoraSaidaServidor()
        Dim dt_saida_servidor As String = BuscarDataSaidaServidor(atualizarDataHoraSaidaServidor_Filial)
        Dim hr_saida_servidor = BuscarHoraSaidaServidor(atualizarDataHoraSaidaServidor_Filial)
        Dim numeroIndicadorPresenca = BuscarNumeroIndicadorPresenca()
        Dim inscricaoEstadualSubstitutoTributario As String = BuscarNumeroInscricaoEstadualSubstitutoTributario()
        ' This is the discount authorizer stored on the quotation. The column is written only when
        ' the value read is 0 or more, so a negative result leaves it out of the INSERT.
        Dim codigoUsuarioPermissao_Desconto = Funcoes.retornarValorConsulta(Of Integer)("SELECT CD_USUARIO_AUTORIZOU_DESCONTO FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & FormatarInteiro(lbl_Cod.Text) & "", -1, False)

        ' The keys are padded only to line up the values. The padding is trimmed when the column
        ' list is built, so two keys that differ only in padding would still yield a repeated
        ' column.
        campos.Add("CD_USUARIO                          ", Codigo_Usuario)
        campos.Add("CD_USUARIOAT                        ", Codigo_Usuario)
        campos.Add("CD_EMPRESA                          ", Codigo_Empresa)
        campos.Add("CD_FILIAL                           ", Codigo_Filial)
        campos.Add("CD_CLIENTE                          ", FormatarInteiro(txt_Cliente.Text))
        campos.Add("CD_STATUS                           ", 1)
        campos.Add("CD_ORCAMENTO                        ", FormatarInteiro(lbl_Cod.Text))
        campos.Add("CD_CARTEIRA                         ", FormatarInteiro(txt_Carteira.Text))
        campos.Add("CD_FORMA_PAGAMENTO                  ", FormatarInteiro(txt_FrPagto.Text))
        campos.Add("CD_FRETE                            ", FormatarInteiro(txt_Frete.Text))
        campos.Add("CD_VENDEDOR                         ", FormatarInteiro(txt_Vendedor.Text))
        campos.Add("CD_SERIE_NF                         ", codigoSerieNotaFiscal)
        campos.Add("CD_ORIGEM_DADOS                     ", CInt(OrigemDadosNotaFaturamento.OR))
        campos.Add("DT_SAIDA                            ", FormatarTexto(dt_saida_servidor))
        campos.Add("HR_SAIDA                            ", FormatarTexto(hr_saida_servidor))
        campos.Add("DS_ESPECIE                          ", FormatarTexto(Ds_Especie_NFE))
        campos.Add("DS_MARCA                            ", FormatarTexto(Ds_Marca_NFE))
        campos.Add("CD_TRANSPORTADOR                    ", IsNumerico(txt_Transportador.Text))
        campos.Add("CD_VENDEDOR_INDICADOR               ", IsNumerico(txt_Vendedor_Indicador_Venda.Text))
        campos.Add("CD_ENTIDADE_AUTORIZADA              ", IsNumerico(lbl_Pessoa_Compradora.Text))
        campos.Add("DT_EMISSAO                          ", FormatarData(Variaveis.Dt_Servidor_Login))
        campos.Add("DT_COMPETENCIA                      ", FormatarData(Variaveis.Dt_Servidor_Login))
        ' GETDATE() is passed unquoted so it runs as a server expression instead of being stored
        ' as text.
        campos.Add("DT_CADASTRO                         ", "GETDATE()")
        campos.Add("DT_ATUALIZACAO                      ", "GETDATE()")
        ' Accents are stripped first, and FormatarTexto then doubles any single quotes.
        campos.Add("DS_OBS                              ", FormatarTexto(Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverAcentos(txt_OBS.Text, Nothing)))
        campos.Add("NR_IE_ST                            ", FormatarTexto(inscricaoEstadualSubstitutoTributario))
        campos.Add("CD_TABELA_PRECO                     ", IsNumerico(txt_Tabela_Preco.Text))
        campos.Add("CD_TRANSPORTADOR_REDESPACHO         ", IsNumerico(Cd_Transportador_Redespacho))
        campos.Add("NR_ORDEM_COMPRA                     ", FormatarTexto(txt_NrOrdemCompra.Text))
        ' Volumes and weights become dot-decimal literals with four places.
        campos.Add("NR_QUANTIDADE                       ", FormatarMoedaBrlToUsd(txt_NrVolumes.Text))
        campos.Add("NR_PESO_LIQUIDO                     ", FormatarMoedaBrlToUsd(txt_NrPeso_Liquido.Text))
        campos.Add("NR_PESO_BRUTO                       ", FormatarMoedaBrlToUsd(txt_NrPeso_Bruto.Text))
        campos.Add("NR_IND_PRES                         ", numeroIndicadorPresenca)
        ' The destination enum is written as its hash code, the number stored in
        ' NR_DESTINO_OPERACAO.
        campos.Add("NR_DESTINO_OPERACAO                 ", BuscarDestinoOperacao().GetHashCode())
        ' The one IBS/CBS base field feeds the municipal, state and CBS base columns.
        campos.Add("VL_BASE_IBS_MUNICIPAL               ", FormatarMoedaBrlToUsd(ed_ValorBaseIbsCbs.Text))
        campos.Add("VL_IBS_MUNICIPAL                    ", FormatarMoedaBrlToUsd(ed_ValorIbsMunicipal.Text))
        campos.Add("VL_BASE_IBS_ESTADUAL                ", FormatarMoedaBrlToUsd(ed_ValorBaseIbsCbs.Text))
        campos.Add("VL_IBS_ESTADUAL                     ", FormatarMoedaBrlToUsd(ed_ValorIbsEstadual.Text))
        campos.Add("VL_BASE_CBS                         ", FormatarMoedaBrlToUsd(ed_ValorBaseIbsCbs.Text))
        campos.Add("VL_CBS                              ", FormatarMoedaBrlToUsd(ed_ValorCbs.Text))
        campos.Add("VL_BASE_IMPOSTO_SELETIVO            ", FormatarMoedaBrlToUsd(ed_ValorBaseImpostoSeletivo.Text))
        campos.Add("VL_IMPOSTO_SELETIVO                 ", FormatarMoedaBrlToUsd(ed_ValorImpostoSeletivo.Text))

        ' These optional columns are added only when they hold a number. Otherwise the column is
        ' absent from the statement rather than set to NULL.
        If IsNumeric(txtEnderecoEntrega.Text) Then
            campos.Add("NR_ITEM_ENDERECO_ENTREGA_NF", txtEnderecoEntrega.Text)
        End If

        If IsNumeric(Cd_Usuario_Autorizou) Then
            campos.Add("CD_USUARIO_AUTORIZOU_CREDITO", Cd_Usuario_Autorizou)
        End If

        If IsNumeric(txt_Obra.Text) Then
            campos.Add("CD_OBRA", txt_Obra.Text)
        End If

        If codigoUsuarioPermissao_Desconto >= 0 Then
            campos.Add("CD_USUARIO_AUTORIZOU_DESCONTO", CInt(codigoUsuarioPermissao_Desconto))
        End If

        Return GerarScriptSqlInserirDados("DBO.TBL_NOTAS_FATURAMENTO",
                                          campos)
    End Function

    ''' <summary>
    ''' Values given as bare column names are read from the user's temporary row for codigoItem.
    ''' Rates, nature, user and average cost are literals taken from the form or the parameters.
    ''' custoMedio defaults to 0, which writes 0.0000.
    ''' </summary>
    Private Function GerarScriptSqlInserirDadosNotasFaturamentoItens(codigoLancamento As String,
                                                                     codigoItem As Integer,
                                                                     codigoNaturezaCme As String,
                                                                     descricaoNaturezaCme As String,
                                                                     percentualReducaoIcmsSt As Decimal,
                                                                     Optional custoMedio As Decimal = 0) As String
        Dim campos = New Dictionary(Of String, Object)
        Dim tabelaOrigem As String = "DBO.TMP_IMPORTAR_LANCAMENTOS"
        Dim tabelaDestino As String = "DBO.TBL_NOTAS_FATURAMENTO_ITENS"
        Dim classificacao = ObterClassificacaoTributaria(codigoNaturezaCme)
        Dim x_SIMPLES_FATURAMENTO_ENTREGA_FUTURA As Boolean
        ' The nature's TBL_CME flag marks the item as a simple future-delivery shipment.
        ' Convert.ToInt32 turns True into 1, whereas CInt would give -1.
        x_SIMPLES_FATURAMENTO_ENTREGA_FUTURA = CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SIMPLES_FATURAMENTO_ENTREGA_FUTURA", "TBL_CME", "CD_CME = " & codigoNaturezaCme, "", ""))

        ' This key's padding holds tabs, which TrimEnd also removes as whitespace, so the column
        ' name comes out clean.
        campos.Add("CD_LANCAMENTO						    ", codigoLancamento)
        campos.Add("CD_ITEM                                 ", codigoItem)
        ' An item with its own seller keeps it. A seller code of 0 or less falls back to the
        ' header's seller.
        campos.Add("CD_VENDEDOR                             ", "CASE WHEN CD_VENDEDOR > 0 THEN CD_VENDEDOR ELSE " & FormatarInteiro(txt_Vendedor.Text) & " END")
        campos.Add("CD_MATERIAL                             ", "CD_MATERIAL")
        campos.Add("CD_USUARIO                              ", Codigo_Usuario)
        campos.Add("CD_USUARIOAT                            ", Codigo_Usuario)
        campos.Add("CD_CME                                  ", codigoNaturezaCme)
        campos.Add("DS_CME                                  ", FormatarTexto(descricaoNaturezaCme))
        campos.Add("CD_ENTIDADE_VENDA_ORDEM                 ", "CD_ENTIDADE_VENDA_ORDEM")
        campos.Add("CD_TIPO_EMBALAGEM                       ", "CD_TIPO_EMBALAGEM")
        campos.Add("CD_TABELA_PRECO                         ", "CD_TABELA_PRECO")
        campos.Add("CD_LOTE                                 ", "CD_LOTE")
        campos.Add("CD_ALMOXARIFADO                         ", "CD_ALMOXARIFADO")
        campos.Add("NR_QUANTIDADE                           ", "NR_QUANTIDADE")

        campos.Add("AL_ICMS                                 ", FormatarMoedaBrlToUsd(Aliquota_ICMS))
        campos.Add("AL_PIS                                  ", FormatarMoedaBrlToUsd(Al_PIS))
        campos.Add("AL_COFINS                               ", FormatarMoedaBrlToUsd(Al_COFINS))
        campos.Add("Al_ICMS_SUBST                           ", FormatarMoedaBrlToUsd(Aliquota_ICMS_ST))
        campos.Add("AL_MARGEM_SUBST                         ", FormatarMoedaBrlToUsd(Aliquota_Margem_ST))
        campos.Add("PR_REDUCAO                              ", FormatarMoedaBrlToUsd(Pr_Reducao_ICMS))

        campos.Add("AL_IPI                                  ", "AL_IPI")
        campos.Add("VL_UNITARIO                             ", "VL_UNITARIO")
        campos.Add("VL_TOTAL                                ", "VL_TOTAL")

        ' Some target columns read a source column with another name: VL_DESCONTO feeds
        ' VL_DESCONTO_ITEM, and DS_OBS feeds DS_INFO_ADICIONAL_NFE.
        campos.Add("VL_DESCONTO_ITEM                        ", "VL_DESCONTO")
        campos.Add("VL_CUSTO_MEDIO                          ", FormatarMoedaBrlToUsd(custoMedio))
        campos.Add("PR_DESCONTO                             ", "PR_DESCONTO")
        campos.Add("DS_MATERIAL                             ", "DS_MATERIAL")
        campos.Add("DS_UNIDADE                              ", "DS_UNIDADE")
        campos.Add("X_PROMOCAO                              ", "X_PROMOCAO")

        campos.Add("CD_NOME_PROMOCAO                        ", "CD_NOME_PROMOCAO")
        campos.Add("DT_INICIO_PROMOCAO                      ", "DT_INICIO_PROMOCAO")
        campos.Add("DT_FIM_PROMOCAO                         ", "DT_FIM_PROMOCAO")
        campos.Add("NR_FICHA_IMPORTACAO                     ", "NR_FICHA_IMPORTACAO")
        campos.Add("DS_INFO_ADICIONAL_NFE                   ", "DS_OBS")
        campos.Add("DT_ATUALIZACAO                          ", "GETDATE()")
        campos.Add("PR_COMISSAO                             ", "PR_COMISSAO")

        campos.Add("X_SIMPLES_REMESSA_ENTREGA_FUTURA        ", Convert.ToInt32(x_SIMPLES_FATURAMENTO_ENTREGA_FUTURA))
        campos.Add("CD_USUARIO_AUTORIZOU_DESCONTO           ", "CD_USUARIO_AUTORIZOU_DESCONTO")
        campos.Add("CD_OBRA                                 ", "CD_OBRA")

        campos.Add("VL_FCP_ST                               ", "VL_FCP_ST")
        ' The decimal passes through ToString and then CDbl inside FormatarMoedaBrlToUsd. Both use
        ' the current culture, so the value survives the round trip.
        campos.Add("PR_REDUCAO_ST                           ", FormatarMoedaBrlToUsd(percentualReducaoIcmsSt.ToString))
        campos.Add("AL_FCP                                  ", "AL_FCP")
        campos.Add("AL_FCP_ST                               ", "AL_FCP_ST")

        campos.Add("NR_COMPRIMENTO                          ", "NR_COMPRIMENTO")
        campos.Add("NR_ALTURA                               ", "NR_ALTURA")
        campos.Add("NR_INDICE_PESO                          ", "NR_INDICE_PESO")
        campos.Add("NR_ESPESSURA                            ", "NR_ESPESSURA")
        campos.Add("NR_LARGURA                              ", "NR_LARGURA")
        campos.Add("NR_QUANTIDADE_METRAGEM                  ", "NR_QUANTIDADE_METRAGEM")
        campos.Add("NR_CORTE                                ", "NR_CORTE")
        campos.Add("NR_DENSIDADE                            ", "NR_DENSIDADE")
        campos.Add("CD_PONTO_RETIRADA                       ", "CD_PONTO_RETIRADA")

        campos.Add("PR_LUCRO_CALCULADO                      ", "PR_LUCRO_CALCULADO")
        campos.Add("VL_MARGEM_CALCULADA                     ", "VL_MARGEM_CALCULADA")
        campos.Add("PR_MARGEM_CALCULADA                     ", "PR_MARGEM_CALCULADA")
        campos.Add("VL_DESCONTO_RATEADO                     ", "VL_DESCONTO_RATEADO")

        campos.Add("VL_BASE_IBS_MUNICIPAL                   ", "VL_BASE_IBS_MUNICIPAL")
        campos.Add("AL_IBS_MUNICIPAL                        ", "AL_IBS_MUNICIPAL")
        campos.Add("VL_IBS_MUNICIPAL                        ", "VL_IBS_MUNICIPAL")
        campos.Add("AL_REDUCAO_IBS_MUNICIPAL                ", "AL_REDUCAO_IBS_MUNICIPAL")

        campos.Add("VL_BASE_IBS_ESTADUAL                    ", "VL_BASE_IBS_ESTADUAL")
        campos.Add("AL_IBS_ESTADUAL                         ", "AL_IBS_ESTADUAL")
        campos.Add("VL_IBS_ESTADUAL                         ", "VL_IBS_ESTADUAL")
        campos.Add("AL_REDUCAO_IBS_ESTADUAL                 ", "AL_REDUCAO_IBS_ESTADUAL")

        campos.Add("VL_BASE_CBS                             ", "VL_BASE_CBS")
        campos.Add("AL_CBS                                  ", "AL_CBS")
        campos.Add("VL_CBS                                  ", "VL_CBS")
        campos.Add("AL_REDUCAO_CBS                          ", "AL_REDUCAO_CBS")

        campos.Add("VL_BASE_IMPOSTO_SELETIVO                ", "VL_BASE_IMPOSTO_SELETIVO")
        campos.Add("AL_IMPOSTO_SELETIVO                     ", "AL_IMPOSTO_SELETIVO")
        campos.Add("VL_IMPOSTO_SELETIVO                     ", "VL_IMPOSTO_SELETIVO")

        ' Without a tax classification for the nature, the null-conditional yields Nothing and
        ' FormatarTexto writes NULL into both columns.
        campos.Add("CD_CST_IBS_CBS                          ", FormatarTexto(classificacao?.CodigoCstIbsCbs))
        campos.Add("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS     ", FormatarTexto(classificacao?.CodigoClassificacaoTributaria))

        ' The WHERE limits the copy to the current user's temporary row for this item number. With
        ' no matching row, the INSERT adds nothing.
        Return GerarScriptSqlInsertPorSelect(campos,
                                             tabelaOrigem,
                                             tabelaDestino,
                                             $"CD_USUARIO = {Codigo_Usuario} AND CD_ITEM = {codigoItem}")
    End Function

    Private Function GerarScriptSqlInserirDados(nomeTabela As String,
                                                campos As Dictionary(Of String, Object)) As String
        ' Keys and Values of the same dictionary enumerate in the same order, so each value lands
        ' in its own column. Example: {"CD_STATUS   ": 1, "DS_OBS ": "'x'"} gives INSERT INTO t
        ' (CD_STATUS, DS_OBS) VALUES (1, 'x').
        Return String.Format("INSERT INTO {0} ({1}) VALUES ({2})", nomeTabela, String.Join(", ", campos.Keys.Select(Function(key) key.TrimEnd())), String.Join(", ", campos.Values))
    End Function

    Private Function GerarScriptSqlInsertPorSelect(campos As Dictionary(Of String, Object),
                                                   tabelaOrigemSelect As String,
                                                   tabelaDestinoInsert As String,
                                                   condicionalWhere As String) As String
        ' The placeholders are numbered out of argument order: {3} is the value list and {2} is
        ' the source table.
        Return String.Format("INSERT INTO {0} ({1}) SELECT {3} FROM {2} WHERE {4}",
                             tabelaDestinoInsert,
                             String.Join(", ", campos.Keys.Select(Function(key) key.TrimEnd())),
                             tabelaOrigemSelect,
                             String.Join(", ", campos.Values),
                             condicionalWhere)
    End Function

    Private Function IsAtualizarDataHoraSaidaServidor() As Boolean
        ' Reads X_DATA_HORA_SAIDA_NF from the row of the logged-in company and branch.
        Return CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", ""))
    End Function

    Private Function BuscarDataSaidaServidor(isAtualizarDataHoraSaida As Boolean) As String
        If Not isAtualizarDataHoraSaida Then Return ""

        ' The server date becomes six-digit yyMMdd text.
        Return Format(Funcoes.Busca_DataHora_Servidor(1), "yyMMdd")
    End Function

    Private Function BuscarHoraSaidaServidor(isAtualizarDataHoraSaida As Boolean)
        If Not isAtualizarDataHoraSaida Then Return ""

        Return Funcoes.Busca_DataHora_Servidor(3)
    End Function

    Private Function BuscarNumeroIndicadorPresenca() As Integer
        Return CInt(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""))
    End Function

    Private Function BuscarNumeroInscricaoEstadualSubstitutoTributario() As String
        Return Funcoes.Get_IE_ST_Entidade(CInt(txt_Cliente.Text), Codigo_Empresa, Codigo_Filial, Me).ToString()
    End Function

    ''' <summary>
    ''' Parses the value with the current culture, formats it with four decimals, then swaps the
    ''' comma for a dot. Example under a comma-decimal culture: "1.234,5" → 1234.5 → "1234,5000" →
    ''' "1234.5000". Text that does not parse throws.
    ''' </summary>
    Private Function FormatarMoedaBrlToUsd(valor As String) As String
        Return Replace(Format(CDbl(valor), "0.0000"), ",", ".")
    End Function

    ''' <summary>
    ''' Blank text gives the quoted default, or NULL when there is none. Any other text is quoted
    ''' with single quotes doubled, so d'água becomes 'd''água'. Visual Basic compares Nothing and
    ''' "" as equal, so an empty default also gives NULL.
    ''' </summary>
    Private Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String
        If String.IsNullOrWhiteSpace(valorEntrada) Then
            If valorPadrao <> Nothing Then
                Return String.Format("'{0}'", Replace(valorPadrao, "'", "''"))
            End If

            Return "NULL"
        End If

        Return String.Format("'{0}'", Replace(valorEntrada, "'", "''"))
    End Function

    Private Function FormatarInteiro(valorEntrada As String) As String
        ' The parse and the output are both culture-independent, so no separators reach the SQL: "
        ' 007" gives "7" and "-3" gives "-3". Empty or non-integer text throws, so the script is
        ' never built.
        Return Long.Parse(valorEntrada, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function IsNumerico(valorEntrada As String, Optional valorPadrao As String = Nothing) As String
        ' Text that IsNumeric accepts is returned unchanged and must already be SQL-ready.
        ' Otherwise the default is returned, or NULL when there is none; an empty default also
        ' counts as none.
        If Not IsNumeric(valorEntrada) Then
            If valorPadrao <> Nothing Then
                Return valorPadrao
            End If

            Return "NULL"
        End If

        Return valorEntrada
    End Function

    Private Function FormatarData(valorEntrada As Object) As String
        ' Quoted yyyyMMdd is a form SQL Server reads as a date regardless of its language setting.
        Return FormatarTexto(Format(CDate(valorEntrada), "yyyyMMdd"))
    End Function

    Private Function BuscarDestinoOperacao() As Enumeradores.TipoDestinoMovimentacao
        ' The branch's state comes from the main form's status bar label, and the client's state
        ' comes from its city.
        Dim ufEmpresa = frm_Principal.st_UF.Text
        Dim ufCliente = BuscarUf(CInt(txt_Cliente.Text))

        ' Visual Basic string comparison treats Nothing and "" as equal, so a branch and a client
        ' without a state count as Interna. If only one has a state, the result is Interestadual.
        If ufEmpresa <> ufCliente Then
            Return Enumeradores.TipoDestinoMovimentacao.Interestadual
        Else
            Return Enumeradores.TipoDestinoMovimentacao.Interna
        End If
    End Function

    Private Function BuscarUf(entidade As Integer) As String
        Dim sql = New Text.StringBuilder()

        sql.AppendLine("SELECT ")
        sql.AppendLine("DS_UF")
        sql.AppendLine("FROM TBL_ENTIDADES ")
        ' The state is reached through the entity's city, so an entity whose CD_CIDADE has no row
        ' in TBL_ENDERECO_CIDADES matches nothing.
        sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        sql.AppendLine(String.Format("WHERE CD_ENTIDADE = {0}", entidade))

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(sql.ToString())
    End Function

    Private Sub CopiarPagamentosNotaVendaGerada(codigoNota As Integer)
        ' A new service for the quotation's receivable payments, keyed by txt_Codigo, replaces the
        ' field on each call.
        Me._lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Orcamento, TipoPagamento.Receber, CInt(txt_Codigo.Text))

        ' Example: new note 50 with Codigo_Pesquisado 42 copies payments to 50 with False, then to
        ' 42 with True. With Codigo_Pesquisado 0 or equal to 50, only note 50 receives them.
        If Codigo_Pesquisado > 0 AndAlso codigoNota <> Codigo_Pesquisado Then
            Me._lancamentoServico.CopiarPagamentos(OrigemPagamento.NotaVenda, codigoNota, False)
            Me._lancamentoServico.CopiarPagamentos(OrigemPagamento.NotaVenda, CInt(Fix(Codigo_Pesquisado)), True)
        Else
            Me._lancamentoServico.CopiarPagamentos(OrigemPagamento.NotaVenda, codigoNota, False)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' When the company uses the quotation flowchart, moves the quotation to the flowchart's last
    ''' situation before its note is generated, as the counter quotation does.
    ''' </summary>
    Private Sub AtualizarStatusOrcamentoFinalizacao()

        ' A company with no flowchart situations leaves the quotation as it is.
        If Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then Exit Sub

        ' ORDER BY is appended to the filter so the row with the highest CD_ITEM, the last step,
        ' supplies the status.
        Dim Cod_Situacao_Final_Fluxograma As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " ORDER BY CD_ITEM DESC", "", "")
        ' A final status of 0 is stored as 1.
        If Cod_Situacao_Final_Fluxograma = "0" Then Cod_Situacao_Final_Fluxograma = "1"

        ' A value that is not numeric skips both the update and GravarMD5.
        If IsNumeric(Cod_Situacao_Final_Fluxograma) Then
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação do Orçamento."
            Application.DoEvents()
            Executar_Consulta("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS_SITUACAO = ? WHERE CD_ORCAMENTO = ?", CLng(Cod_Situacao_Final_Fluxograma), CLng(Val(lbl_Cod.Text)))
            ' GravarMD5 is called after the UPDATE, with the same quotation filter, so it runs
            ' against the row's new situation.
            GravarMD5($"CD_ORCAMENTO = {Val(lbl_Cod.Text)}", "TBL_ORCAMENTOS", "")
        End If

    End Sub


End Class
