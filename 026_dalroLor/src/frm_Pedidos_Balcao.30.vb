' Turns a counter order on this form into a row for DBO.TBL_NOTAS_FATURAMENTO by building an
' INSERT statement as text, and supplies the lookups that row needs.
' GerarScriptSqlInserirDadosCabecalhoNotasFaturamento collects column/value pairs in a dictionary,
' takes some values from the database (exit date and hour, presence indicator, substitute state
' registration, tax-grid observation), appends the reform tax totals and hands the dictionary to
' GerarScriptSqlInserirDados. FormatarTexto, IsNumerico and FormatarMoedaBrlToUsd turn each value
' into SQL literal text before it is added. Other helpers resolve a material's nature code, tell
' intrastate from interstate operations by state, and copy the order's payments to the generated
' note.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.Tools
Imports System.Text

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Variáveis da Reforma Tributária"

#End Region

#Region "Reforma Tributária"

    ''' <summary>
    ''' Each value added here must already be SQL text (quoted literal, bare number, NULL or server
    ''' expression), because the values are joined into the statement unchanged; CInt on the code
    ''' boxes throws if any of them is blank or not numeric.
    ''' </summary>
    Private Function GerarScriptSqlInserirDadosCabecalhoNotasFaturamento(codigoSerieNotaFiscal As String) As String

        Dim campos As New Dictionary(Of String, Object)
        ' The flag is read once and given to both helpers so exit date and hour are either both
        ' filled or both empty.
        Dim atualizarDataHoraSaidaServidor As Boolean = IsAtualizarDataHoraSaidaServidor()
        Dim dataSaidaServidor As String = BuscarDataSaidaServidor(atualizarDataHoraSaidaServidor)
        Dim horaSaidaServidor = BuscarHoraSaidaServidor(atualizarDataHoraSaidaServidor)
        Dim numeroIndicadorPresenca = BuscarNumeroIndicadorPresenca()
        Dim numeroInscricaoEstadualSubstitutoTributario = BuscarNumeroInscricaoEstadualSubstitutoTributario()
        ' Accent-free user notes plus one separating space, only when the notes are not blank,
        ' then the tax-grid note for this order; e.g. "Entrega rápida" and "ICMS ST" give "Entrega
        ' rapida ICMS ST".
        Dim observacao = String.Concat(If(String.IsNullOrWhiteSpace(txt_OBS.Text), "", String.Concat(UtilitarioTexto.RemoverAcentos(txt_OBS.Text), " ")), UtilitarioTexto.RemoverAcentos(ObterObservacaoGradeTributariaPorEstado(txt_Codigo.Text)))

        campos.Add("CD_EMPRESA                    ", Variaveis.Codigo_Empresa)
        campos.Add("CD_FILIAL                     ", Variaveis.Codigo_Filial)
        campos.Add("CD_CLIENTE                    ", CInt(txt_Cliente.Text))
        campos.Add("CD_ORIGEM_DADOS               ", 19)
        campos.Add("CD_STATUS                     ", 1)
        campos.Add("CD_PEDIDO                     ", CInt(lbl_Cod.Text))
        campos.Add("CD_CARTEIRA                   ", CInt(txt_Carteira.Text))
        campos.Add("CD_FORMA_PAGAMENTO            ", CInt(txt_FrPagto.Text))
        campos.Add("CD_FRETE                      ", CInt(txt_Frete.Text))
        campos.Add("CD_VENDEDOR                   ", CInt(txt_Vendedor.Text))
        ' When the flag is off the helpers return "", which FormatarTexto writes as NULL for both
        ' DT_SAIDA and HR_SAIDA.
        campos.Add("DT_SAIDA                      ", FormatarTexto(dataSaidaServidor))
        campos.Add("HR_SAIDA                      ", FormatarTexto(horaSaidaServidor))
        ' Optional codes go through IsNumerico, so a blank or non-numeric box becomes NULL instead
        ' of failing like the CInt fields above.
        campos.Add("CD_TRANSPORTADOR              ", IsNumerico(txt_Transportador.Text))
        campos.Add("CD_TRANSPORTADOR_REDESPACHO   ", IsNumerico(Cd_Transportador_Redespacho))
        campos.Add("CD_VENDEDOR_INDICADOR         ", IsNumerico(txt_Vendedor_Indicador_Venda.Text))
        ' Quantities and weights become dot-decimal text with four places so the server reads them
        ' as numbers.
        campos.Add("NR_QUANTIDADE                 ", FormatarMoedaBrlToUsd(txt_NrVolumes.Text))
        campos.Add("NR_PESO_BRUTO                 ", FormatarMoedaBrlToUsd(txt_NrPeso_Bruto.Text))
        campos.Add("NR_PESO_LIQUIDO               ", FormatarMoedaBrlToUsd(txt_NrPeso_Liquido.Text))
        campos.Add("CD_USUARIO                    ", Variaveis.Codigo_Usuario)
        campos.Add("CD_USUARIOAT                  ", Variaveis.Codigo_Usuario)
        ' The series code is inserted exactly as passed, unquoted, so the caller supplies it in
        ' its final SQL form.
        campos.Add("CD_SERIE_NF                   ", codigoSerieNotaFiscal)
        campos.Add("DS_ESPECIE                    ", FormatarTexto(Ds_Especie_NFE))
        campos.Add("DS_MARCA                      ", FormatarTexto(Ds_Marca_NFE))
        ' These three values are server expressions left unquoted, so the database fills them at
        ' insert time; CONVERT style 112 yields yyyymmdd.
        campos.Add("DT_EMISSAO                    ", "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10)")
        campos.Add("DT_CADASTRO                   ", "GETDATE()")
        campos.Add("DT_ATUALIZACAO                ", "GETDATE()")
        campos.Add("CD_TABELA_PRECO               ", IsNumerico(txt_Tabela_Preco.Text))
        campos.Add("NR_IE_ST                      ", FormatarTexto(numeroInscricaoEstadualSubstitutoTributario))
        campos.Add("NR_ORDEM_COMPRA               ", FormatarTexto(txt_NrOrdemCompra.Text))
        campos.Add("NR_IND_PRES                   ", numeroIndicadorPresenca)
        campos.Add("NR_ITEM_ENDERECO_ENTREGA_NF   ", _codigoItemEnderecoEntrega)
        ' The destination enum is written as the number GetHashCode returns, unquoted.
        campos.Add("NR_DESTINO_OPERACAO           ", BuscarDestinoOperacao().GetHashCode())
        ' "Balcão" in the added text loses its accent too, and FormatarTexto quotes the result;
        ' e.g. order 123 appends " Pedido Balcao Nr 123".
        campos.Add("DS_OBS                        ", FormatarTexto(UtilitarioTexto.RemoverAcentos(String.Concat(observacao, " Pedido Balcão Nr ", lbl_Cod.Text))))
        ' Reform columns go in last; Add throws on a key already present, so each column name may
        ' appear once.
        AdicionarCamposComunsReformaTributariaCabecalhoNota(campos)

        Return GerarScriptSqlInserirDados("DBO.TBL_NOTAS_FATURAMENTO", campos)
    End Function

    ''' <summary>
    ''' One base box, ed_ValorBaseIbsCbs, supplies the municipal IBS, state IBS and CBS bases; CDbl
    ''' inside the formatter throws if a box is blank.
    ''' </summary>
    Private Sub AdicionarCamposComunsReformaTributariaCabecalhoNota(campos As Dictionary(Of String, Object))

        campos.Add("VL_BASE_IBS_MUNICIPAL         ", FormatarMoedaBrlToUsd(ed_ValorBaseIbsCbs.Text))
        campos.Add("VL_IBS_MUNICIPAL              ", FormatarMoedaBrlToUsd(ed_ValorIbsMunicipal.Text))
        campos.Add("VL_BASE_IBS_ESTADUAL          ", FormatarMoedaBrlToUsd(ed_ValorBaseIbsCbs.Text))
        campos.Add("VL_IBS_ESTADUAL               ", FormatarMoedaBrlToUsd(ed_ValorIbsEstadual.Text))
        campos.Add("VL_BASE_CBS                   ", FormatarMoedaBrlToUsd(ed_ValorBaseIbsCbs.Text))
        campos.Add("VL_CBS                        ", FormatarMoedaBrlToUsd(ed_ValorCbs.Text))
        campos.Add("VL_BASE_IMPOSTO_SELETIVO      ", FormatarMoedaBrlToUsd(ed_ValorBaseImpostoSeletivo.Text))
        campos.Add("VL_IMPOSTO_SELETIVO           ", FormatarMoedaBrlToUsd(ed_ValorImpostoSeletivo.Text))
    End Sub

    Private Function GerarScriptSqlInserirDados(nomeTabela As String, campos As Dictionary(Of String, Object)) As String

        Dim stringFormatoSqlInsert = "INSERT INTO {0} ({1}) VALUES ({2})"
        ' Padding is trimmed from the keys, and Keys and Values of one Dictionary enumerate in
        ' matching order, keeping columns and values paired; e.g. {"CD_EMPRESA   ":1, "DS_MARCA
        ' ":"'ABC'"} gives INSERT INTO T (CD_EMPRESA, DS_MARCA) VALUES (1, 'ABC').
        Return String.Format(stringFormatoSqlInsert, nomeTabela, String.Join(", ", campos.Keys.Select(Function(key) key.TrimEnd)), String.Join(", ", campos.Values))
    End Function

    Private Function IsAtualizarDataHoraSaidaServidor() As Boolean

        ' X_DATA_HORA_SAIDA_NF is read from the row for the current company and branch; CBool
        ' throws if the stored value cannot be read as a Boolean.
        Return CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", ""))
    End Function

    Private Function BuscarDataSaidaServidor(isAtualizarDataHoraSaida As Boolean) As String

        If Not isAtualizarDataHoraSaida Then
            Return ""
        End If
        ' Six-digit year-month-day text, later quoted by FormatarTexto.
        Return Format(Funcoes.Busca_DataHora_Servidor(1), "yyMMdd")
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is Object: "" when the flag is off, otherwise the
    ''' server value.
    ''' </summary>
    Private Function BuscarHoraSaidaServidor(isAtualizarDataHoraSaida As Boolean)

        If Not isAtualizarDataHoraSaida Then
            Return ""
        End If
        Return Funcoes.Busca_DataHora_Servidor(3)
    End Function

    Private Function BuscarNumeroIndicadorPresenca() As Integer

        ' Presence indicator comes from the billing configuration of the current company and
        ' branch and is added to the statement as a bare number.
        Return CInt(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", ""))
    End Function

    Private Function BuscarNumeroInscricaoEstadualSubstitutoTributario() As String

        ' ToString ensures a String; an empty result becomes NULL in the INSERT.
        Return Funcoes.Get_IE_ST_Entidade(CInt(txt_Cliente.Text), CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial), Me).ToString()
    End Function

    ''' <summary>
    ''' The argument is the order code from txt_Codigo. Only when the trimmed text ends in a comma
    ''' is it returned trimmed with that one comma removed, e.g. "ICMS 12%, " gives "ICMS 12%";
    ''' otherwise the text, or Nothing, is returned as fetched.
    ''' </summary>
    Private Function ObterObservacaoGradeTributariaPorEstado(codigoPedido As String) As String

        Dim observacaoGradeTributaria = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterObservacaoGradeTributaria(CInt(codigoPedido))

        If Not String.IsNullOrEmpty(observacaoGradeTributaria) AndAlso observacaoGradeTributaria.Trim().Substring(observacaoGradeTributaria.Trim().Length - 1, 1) = "," Then
            observacaoGradeTributaria = observacaoGradeTributaria.Trim().Substring(0, observacaoGradeTributaria.Trim().Length - 1)
        End If
        Return observacaoGradeTributaria
    End Function

    Private Function ObterClassificacaoTributaria(codigoNaturezaCme As String) As ClassificacaoTributaria

        ' Codes that convert to zero or less return Nothing without calling the service.
        If codigoNaturezaCme.ToInt <= 0 Then
            Return Nothing
        End If
        Return _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt)
    End Function

    Private Function FormatarMoedaBrlToUsd(valor As String) As String

        ' Relies on a comma-decimal culture: "1.234,5" parses to 1234.5, formats as "1234,5000"
        ' and becomes "1234.5000"; the pattern has no group separator, so only the decimal comma
        ' is replaced.
        Return Replace(Format(CDbl(valor), "0.0000"), ",", ".")
    End Function

    Private Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String

        ' In Visual Basic a String compared with Nothing treats it as "", so an empty default
        ' counts as none and NULL is returned.
        If String.IsNullOrWhiteSpace(valorEntrada) Then
            If valorPadrao <> Nothing Then
                Return String.Format("'{0}'", valorPadrao.Replace("'", "''"))
            End If
            Return "NULL"
        End If
        ' Single quotes are doubled inside the literal, e.g. O'Neil becomes 'O''Neil'.
        Return String.Format("'{0}'", valorEntrada.Replace("'", "''"))
    End Function

    Private Function IsNumerico(valorEntrada As String, Optional valorPadrao As String = Nothing) As String

        ' Numeric text is returned unchanged and unquoted ("15" stays 15); anything else becomes
        ' the default, or NULL when the default is empty or missing.
        If Not IsNumeric(valorEntrada) Then
            If valorPadrao <> Nothing Then
                Return valorPadrao
            End If
            Return "NULL"
        End If
        Return valorEntrada
    End Function

    Private Function ObterCodigoNatureza(codigoCliente As Integer, codigoFilial As Integer, codigoEmpresa As Integer, codigoMaterial As Integer) As Integer

        Dim dadosGradeTributaria = New BuscaGradeTributariaServico(_contexto, OrigemPagamento.PedidoBalcao, CInt(txt_Codigo.Text), Nothing).Buscar(codigoMaterial)

        ' A grid exit code is used only when it exists and is nonzero, since the last test
        ' converts the value to Boolean; otherwise the search moves to the material table.
        If Not IsNothing(dadosGradeTributaria) AndAlso dadosGradeTributaria.CodigoCmeSaida IsNot Nothing AndAlso dadosGradeTributaria.CodigoCmeSaida Then
            Return dadosGradeTributaria.CodigoCmeSaida
        End If
        Dim cidadeCliente As Cidade = _entidadeServico.BuscarEntidadeCidade(codigoCliente)
        Dim codigoEntidadeEmpresa = Repositorio.BuscarPorQuery(Of Integer)($"SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {codigoFilial}")
        Dim cidadeEmpresa As Cidade = _entidadeServico.BuscarEntidadeCidade(codigoEntidadeEmpresa)
        ' Same state for client and company entity picks the CD_CME_DUF column, different states
        ' pick CD_CME_FUF.
        Dim campoNatureza As String = If(cidadeCliente.CodigoEstado = cidadeEmpresa.CodigoEstado, "CD_CME_DUF", "CD_CME_FUF")
        Dim codigoNatureza = Repositorio.BuscarPorQuery(Of Integer)($"SELECT {campoNatureza} FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_EMPRESA = {codigoEmpresa} AND CD_FILIAL = {codigoFilial} AND CD_MATERIAL = {codigoMaterial}")
        ' A zero or negative code from the material table falls back to the reform service's
        ' nature lookup.
        If Not IsNumeric(codigoNatureza) OrElse codigoNatureza <= 0 Then
            Dim naturezaCodigo = _reformaTributariaServico.BuscarNatureza(codigoCliente, codigoFilial, codigoMaterial)
            codigoNatureza = naturezaCodigo
        End If
        Return Convert.ToInt32(codigoNatureza)
    End Function

    Private Function BuscarDestinoOperacao() As TipoDestinoMovimentacao

        ' The company's state is read from the main form's status bar, the client's from the
        ' database; only an exact match counts as Interna.
        Dim ufEmpresa As String = frm_Principal.st_UF.Text
        ' The client box text is converted implicitly to the Integer parameter of BuscarUf.
        Dim ufCliente As String = BuscarUf(txt_Cliente.Text)
        Dim destinoOperacao As TipoDestinoMovimentacao

        If ufEmpresa = ufCliente Then
            destinoOperacao = TipoDestinoMovimentacao.Interna
        Else
            destinoOperacao = TipoDestinoMovimentacao.Interestadual
        End If
        Return destinoOperacao
    End Function

    Private Function BuscarUf(entidade As Integer) As String

        Dim sqlQuery As New StringBuilder
        sqlQuery.AppendLine("SELECT ")
        sqlQuery.AppendLine("DS_UF")
        sqlQuery.AppendLine("FROM TBL_ENTIDADES ")
        sqlQuery.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        sqlQuery.AppendLine($"WHERE CD_ENTIDADE = {entidade}")
        ' Joins the entity to its city to return the state text for that entity code.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(sqlQuery.ToString)
    End Function

    Private Sub CopiarPagamentosNotaVendaGerada(codigoNota As Integer)

        ' The service is bound to this counter order as a receivable, and the copies target
        ' billing-origin records.
        Dim pagamentoServico As New PagamentoLancamentoServico(OrigemPagamento.PedidoBalcao, TipoPagamento.Receber, CInt(txt_Codigo.Text))

        ' With a positive searched code the payments are copied twice, to the new note and to that
        ' code truncated with Fix; otherwise only to the new note.
        If Variaveis.Codigo_Pesquisado > 0 Then
            pagamentoServico.CopiarPagamentos(OrigemPagamento.Faturamento, codigoNota, False)
            pagamentoServico.CopiarPagamentos(OrigemPagamento.Faturamento, CInt(Fix(Variaveis.Codigo_Pesquisado)), False)
        Else
            pagamentoServico.CopiarPagamentos(OrigemPagamento.Faturamento, codigoNota, False)
        End If
    End Sub

#End Region

End Class
