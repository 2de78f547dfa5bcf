' Handles three jobs for the order form: checking the tax-processing status of orders that came
' from the Api Empresarial, rewriting the observation text of an invoice after it exists, and
' building the SQL INSERT for an outgoing invoice header. The header script is built as a
' dictionary that maps padded column names to ready-made SQL fragments. FormatarTexto, IsNumerico
' and FormatarMoedaBrlToUsd turn form text into quoted literals, bare numbers or NULL, and
' GerarScriptSqlInserirDados joins the keys and values in the order they were added. Exit date and
' time, the presence indicator and the substitute state registration come from company and branch
' lookups made while the script is built.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text
Imports ADODB
Imports AutoMapper
Imports Newtonsoft.Json
Imports calviFen.DeclaracaoImportacao.Negocios
Imports nMivorio.Feed.Src.Estaticos
Imports nMivorio.ServicosBancarios.Negocios.Servicos.Interfaces
Imports nMivorio.TabOrder
Imports nMivorio.Tools
Imports dalroLor.jalneMex.Mivorio.Contratos.Lancamento.Servicos
Imports dalroLor_DDA.BalcaoTituloDda
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.Servicos.Interfaces
Imports Mivorio.Empresarial.NotaFiscalEletronica.Servicos
Imports Mivorio.Empresarial.TalsaRo.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.NotaFiscalEletronica
Imports Mivorio.Empresarial.Repositorio.SuporteOnline
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.SuporteOnline.Servico
Imports Pedido = Mivorio.Empresarial.Entities.Pedido

Partial Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum TipoDataHora As Byte
        Data = 1
        Horas = 3
    End Enum

#Region "Declaração de Variáveis e Controles"

#End Region

#Region "Eventos Relacionados ao Processamento dos Impostos"

    ''' <summary>
    ''' The message boxes only inform the user. The result depends only on whether the status is in
    ''' the set returned by ObterStatusProcessamentoIncompleto: it is False when the status is in
    ''' that set and True otherwise.
    ''' </summary>
    Private Function IsValidoProcessamentoImpostosPedidoApiEmpresarial(codigoPedido As Integer) As Boolean

        ' The status is fetched once, so the warnings and the returned result use the same value.
        Dim statusPedido = ObterStatusProcessamentoImpostosApiEmpresarial(codigoPedido)
        Dim statusPermitidoEditar = EStatusCalculoImpostoPedidoApiEmpresarialExtensions.ObterStatusProcessamentoIncompleto

        If statusPedido = EStatusCalculoImpostoPedidoApiEmpresarial.Processando Then
            MsgBoxExclamation("O pedido está sendo processado pelo servidor de aplicação!" + vbNewLine +
                              "Aguarde alguns segundos e tente novamente, ou edite manualmente.")
        ElseIf statusPedido = EStatusCalculoImpostoPedidoApiEmpresarial.Erro Then
            MsgBoxExclamation("Não é possível prosseguir!" + vbNewLine +
                              "Ocorreu uma falha ao processar o pedido pelo ServerApp." + vbNewLine +
                              "Edite o pedido manualmente, para prosseguir.")
        End If

        Return Not statusPermitidoEditar.Contains(statusPedido)

    End Function

    ''' <summary>
    ''' Sets the error indicator on txt_Status. The service's error message is requested only when
    ''' the status is Erro; for any other status an empty message is passed to Provider_Erro.
    ''' </summary>
    Private Sub VerificarStatusProcessamentoPedidoApiEmpresarial(codigoPedido As Integer)
        Dim statusPedidoComErro = ObterStatusProcessamentoImpostosApiEmpresarial(codigoPedido) = EStatusCalculoImpostoPedidoApiEmpresarial.Erro
        Dim mensagemErro = If(Not statusPedidoComErro, "", _processamentoPedidosApiEmpresarialServico.ObterMensagemErroProcessamento(codigoPedido).Dados)
        ' In the Erro case a blank service message is replaced by a fixed generic warning, so the
        ' indicator never receives empty text in that case.
        Dim msgPadraoAviso = If(Not statusPedidoComErro, "", If(Not String.IsNullOrWhiteSpace(mensagemErro), mensagemErro, "Falha no processamento do pedido originado na Api Empresarial, edite para prosseguir."))
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status, msgPadraoAviso, ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Unwraps the Dados of the service result, so callers compare the enum directly.
    ''' </summary>
    Private Function ObterStatusProcessamentoImpostosApiEmpresarial(codigoPedido As Integer) As EStatusCalculoImpostoPedidoApiEmpresarial
        Return _processamentoPedidosApiEmpresarialServico.ObterStatusProcessamentoImpostos(codigoPedido).Dados
    End Function

    ''' <summary>
    ''' For each service line of the note with this launch code, rebuilds the additional-information
    ''' text from the rules and writes it back row by row. A blank code or a note with no service
    ''' lines changes nothing.
    ''' </summary>
    Private Sub AtualizarObservacaoServicosUsandoRegras(codigoLancamento As String)

        If Not String.IsNullOrWhiteSpace(codigoLancamento) Then

            Dim servicosNotas = _contexto.BuscarTodosRegistros(Of NotaFiscalServico)(Function(x) x.CodigoLancamento = codigoLancamento).ToList()

            If servicosNotas.Any() Then
                For Each servicosNota In servicosNotas
                    ' Atualiza as informações dos serviços nas notas de saída com as informações definidas nas Regras
                    Dim observacao As String = Funcoes.Get_Regra_OBS_NF_Servico(CStr(servicosNota.CodigoLancamento), CStr(servicosNota.CodigoItem), servicosNota.InformacoesAdicional)

                    ' Verifica o número de caracteres e limita caso maior que 2000 caracteres
                    If observacao.Length > 2000 Then
                        ' The text is cut to 2000 characters before quotes are doubled, so the
                        ' escaped literal can be longer than 2000 characters.
                        observacao = observacao.Substring(0, 2000)
                    End If

                    Dim comando = New StringBuilder()
                    comando.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO_SERVICOS")
                    ' Single quotes are doubled so the observation stays inside the SQL string
                    ' literal. The launch and item codes that follow are inserted unquoted, as
                    ' numbers.
                    comando.AppendLine($"SET DS_INFO_ADICIONAL_NFE = '{observacao.Replace("'", "''")}'")
                    comando.AppendLine($"WHERE CD_LANCAMENTO = {servicosNota.CodigoLancamento}")
                    comando.AppendLine($"AND CD_ITEM = {servicosNota.CodigoItem}")
                    _contexto.ExecutarComando(comando.ToString())

                Next servicosNota
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stops without writing anything if the note, the order or its payment method is not found. If
    ''' the payment method does not detail installments, only the purchase-order text is written.
    ''' Otherwise the method description and the due dates in dd/MM/yyyy are added. For example,
    ''' order number 4512 with description Boleto and two installments gives "Ordem de Compra: 4512
    ''' Boleto Vencimentos: d1, d2" after trimming.
    ''' </summary>
    Private Function AtualizarObservacaoCabecalhoNota(codigoLancamento As String, codigoPedido As String) As String

        Dim notaFiscal = _contexto.BuscarTodosRegistros(Of NotaFiscal)(Function(x) x.Codigo = codigoLancamento).FirstOrDefault()

        If notaFiscal Is Nothing Then Exit Function

        Dim pedido = _pedidoServico.BuscarPedido(CInt(codigoPedido))

        If pedido Is Nothing Then Exit Function

        Dim formaPagamento = _financeiroRepositorio.ObterFormaPagamento(pedido.CodigoFormaPagamento)

        If formaPagamento Is Nothing Then Exit Function

        ' The leading space separates this text from what is joined before it. A null or blank
        ' order number contributes nothing.
        Dim observacaoOrdemCompra = If(pedido?.NumeroOrdemCompra Is Nothing OrElse String.IsNullOrWhiteSpace(pedido?.NumeroOrdemCompra), String.Empty, $" Ordem de Compra: {pedido?.NumeroOrdemCompra}")

        If Not formaPagamento?.DetalharParcelasXmlNfe Then
            AtualizarObservacao(observacaoOrdemCompra, CStr(notaFiscal.Codigo))
            Exit Function
        End If

        Dim parcelas = _pedidoServico.ObterPedidoParcelasPorCodigoPedido(pedido.Codigo)

        ' A Nothing installment list stops the method. An empty list still writes the description,
        ' with an empty due-date part.
        If parcelas Is Nothing Then Exit Function

        Dim descricaoFormaPagamento = If(formaPagamento?.Descricao, String.Empty)
        Dim vencimentos = If(parcelas.Any(), $"Vencimentos: {String.Join(", ", parcelas.Select(Function(x) x.DataVencimento.ToString("dd/MM/yyyy")))}", String.Empty)

        ' Empty parts leave extra spaces. AtualizarObservacao trims only the ends, so double
        ' spaces inside the text remain.
        Dim observacao = $"{observacaoOrdemCompra} {descricaoFormaPagamento} {vencimentos}"

        AtualizarObservacao(observacao, CStr(notaFiscal.Codigo))

    End Function

    ''' <summary>
    ''' Blank text is skipped, so an existing observation is never overwritten with nothing. The
    ''' text is trimmed and stripped of accents, and the note code must convert to Integer.
    ''' </summary>
    Private Sub AtualizarObservacao(observacao As String, codigoNota As String)

        If Not String.IsNullOrWhiteSpace(observacao) Then
            _repositorioFaturamento.AtualizarObservacaoNota(UtilitarioTexto.RemoverAcentos(observacao.Trim(), Nothing), CInt(codigoNota))
        End If

    End Sub

    Private Function ObterClassificacaoTributaria(codigoNaturezaCme As String) As ClassificacaoTributaria
        ' A code that ToInt turns into zero or less returns Nothing. Otherwise the service
        ' receives ToInt's integer written back as text, not the raw input.
        If codigoNaturezaCme.ToInt <= 0 Then Return Nothing
        Return _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt.ToString())
    End Function

    ''' <summary>
    ''' Builds the header INSERT from form fields. Text values are quoted, non-numeric codes become
    ''' NULL, decimals use a dot, and GETDATE expressions are left unquoted so the server evaluates
    ''' them. Dictionary.Add throws on a repeated key, so each column, including the tax-reform
    ''' columns, must be added exactly once.
    ''' </summary>
    Private Function GerarScriptSqlInserirDadosCabecalhoNotasFaturamento(codigoSerieNotaFiscal As String) As String

        Dim campos As Dictionary(Of String, Object) = New Dictionary(Of String, Object)

        ' One branch flag controls both the date and the hour. When it is off, both are empty
        ' strings, which FormatarTexto turns into NULL.
        Dim atualizarDataHoraSaida = IsAtualizarDataHoraSaidaServidor()
        Dim dataSaidaServidor = BuscarDataSaidaServidor(atualizarDataHoraSaida)
        Dim horaSaidaServidor = BuscarHoraSaidaServidor(atualizarDataHoraSaida)
        Dim numeroIndicadorPresenca = BuscarNumeroIndicadorPresenca()
        Dim numeroInscricaoEstadualSubstitutoTributario = BuscarNumeroInscricaoEstadualSubstitutoTributario()
        ' The form observation, followed by a space when present, comes before the tax-grid
        ' observation for this order, and accents are removed from both parts.
        Dim observacao = $"{If(String.IsNullOrWhiteSpace(txt_OBS.Text), "", $"{UtilitarioTexto.RemoverAcentos(txt_OBS.Text, Nothing)} ")}{UtilitarioTexto.RemoverAcentos(ObterObservacaoGradeTributariaPorEstado(txt_Codigo.Text), Nothing)}"

        campos.Add("CD_EMPRESA                    ", Variaveis.Codigo_Empresa)
        campos.Add("CD_FILIAL                     ", Variaveis.Codigo_Filial)
        ' CInt throws if the client, wallet, payment-method, freight or seller box does not hold a
        ' number, so these fields must be filled before the script is built.
        campos.Add("CD_CLIENTE                    ", CInt(txt_Cliente.Text))
        campos.Add("CD_ORIGEM_DADOS               ", 19)
        campos.Add("CD_STATUS                     ", 1)
        ' The label text is inserted as it stands, without quoting or the NULL fallback used for
        ' other codes.
        campos.Add("CD_PEDIDO                     ", lbl_Cod.Text)
        campos.Add("CD_CARTEIRA                   ", CInt(txt_Carteira.Text))
        campos.Add("CD_FORMA_PAGAMENTO            ", CInt(txt_FrPagto.Text))
        campos.Add("CD_FRETE                      ", CInt(txt_Frete.Text))
        campos.Add("CD_VENDEDOR                   ", CInt(txt_Vendedor.Text))
        campos.Add("DT_SAIDA                      ", FormatarTexto(dataSaidaServidor))
        campos.Add("HR_SAIDA                      ", FormatarTexto(CStr(horaSaidaServidor)))
        campos.Add("CD_TRANSPORTADOR              ", IsNumerico(txt_Transportador.Text))
        campos.Add("CD_TRANSPORTADOR_REDESPACHO   ", IsNumerico(txt_Transportador_Redespacho.Text))
        campos.Add("CD_VENDEDOR_INDICADOR         ", IsNumerico(txt_Vendedor_Indicador_Venda.Text))
        campos.Add("CD_VEICULO                    ", IsNumerico(txt_Veiculo.Text))
        campos.Add("NR_QUANTIDADE                 ", FormatarMoedaBrlToUsd(txt_NrVolumes.Text))
        campos.Add("NR_PESO_BRUTO                 ", FormatarMoedaBrlToUsd(txt_NrPeso_Bruto.Text))
        campos.Add("NR_PESO_LIQUIDO               ", FormatarMoedaBrlToUsd(txt_NrPeso_Liquido.Text))
        campos.Add("CD_USUARIO                    ", Variaveis.Codigo_Usuario)
        campos.Add("CD_USUARIOAT                  ", Variaveis.Codigo_Usuario)
        campos.Add("CD_SERIE_NF                   ", codigoSerieNotaFiscal)
        campos.Add("DS_ESPECIE                    ", FormatarTexto(Ds_Especie_NFE))
        campos.Add("DS_MARCA                      ", FormatarTexto(Ds_Marca_NFE))
        ' CONVERT style 112 yields yyyymmdd. SUBSTRING with length 10 keeps all eight characters,
        ' so the emission date is today's date on the server.
        campos.Add("DT_EMISSAO                    ", "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10)")
        campos.Add("DT_CADASTRO                   ", "GETDATE()")
        campos.Add("DT_ATUALIZACAO                ", "GETDATE()")
        campos.Add("CD_TABELA_PRECO               ", IsNumerico(txt_Tabela_Preco.Text))
        campos.Add("NR_IE_ST                      ", FormatarTexto(numeroInscricaoEstadualSubstitutoTributario))
        campos.Add("NR_ORDEM_COMPRA               ", FormatarTexto(txt_NrOrdemCompra.Text))
        campos.Add("NR_IND_PRES                   ", numeroIndicadorPresenca)
        campos.Add("CD_MOEDA                      ", IsNumerico(txt_Moeda.Text))
        campos.Add("VL_COTACAO                    ", FormatarMoedaBrlToUsd(txt_VlCotacao.Text))
        campos.Add("NR_ITEM_ENDERECO_ENTREGA_NF   ", txtEnderecoEntrega.Text.ToInt)
        ' For this enum, GetHashCode returns its underlying integer, and that number is stored.
        campos.Add("NR_DESTINO_OPERACAO           ", BuscarDestinoOperacao().GetHashCode)
        campos.Add("CD_ENTIDADE_INTERMEDIADOR     ", IsNumerico(txtEntidadeIntermediador.Text))
        ' The marketplace flag is 1 exactly when a positive intermediary entity code is filled in.
        campos.Add("X_INTERMEDIADOR_MARKETPLACE   ", If(txtEntidadeIntermediador.Text.ToInt > 0, 1, 0))
        campos.Add("CD_INTERMEDIADOR_PAGAMENTO    ", IsNumerico(txtIntermediadorPagador.Text))
        ' The combined observation is cut to 1500 characters before quoting.
        campos.Add("DS_OBS                        ", FormatarTexto(If(observacao.Length >= 1500, observacao.Substring(0, 1500), observacao)))
        campos.Add("CD_OBRA                       ", IsNumerico(txt_Obra.Text))
        campos.Add("DT_COMPETENCIA                ", "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10)")

        AdicionarCamposComunsReformaTributariaCabecalhoNota(campos)

        'Inserir dados
        Return GerarScriptSqlInserirDados("DBO.TBL_NOTAS_FATURAMENTO", campos)

    End Function

    ''' <summary>
    ''' The single IBS/CBS base box supplies all three bases: municipal IBS, state IBS and CBS.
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
        ' Keys and Values of the same dictionary enumerate in matching order, so each value lines
        ' up with its column. The padding spaces on the keys are removed here. Values are joined
        ' through ToString, so each one must already be valid SQL.
        Return String.Format("INSERT INTO {0} ({1}) VALUES ({2})", nomeTabela, String.Join(", ", campos.Keys.Select(Function(key) key.TrimEnd())), String.Join(", ", campos.Values))
    End Function

    Private Function IsAtualizarDataHoraSaidaServidor() As Boolean
        ' Reads the exit date/time flag for the current company and branch; the lookup result is
        ' converted to Boolean on return.
        Return Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
    End Function

    Private Function BuscarDataSaidaServidor(isAtualizarDataHoraSaida As Boolean) As String
        If isAtualizarDataHoraSaida = False Then Return ""
        ' The server date is formatted with a two-digit year, month and day.
        Return Format(Busca_DataHora_Servidor(TipoDataHora.Data), "yyMMdd")
    End Function

    Private Function BuscarHoraSaidaServidor(isAtualizarDataHoraSaida As Boolean) As Object
        If isAtualizarDataHoraSaida = False Then Return ""
        ' The value is returned as is, as Object; the caller converts it with CStr before quoting.
        Return Busca_DataHora_Servidor(TipoDataHora.Horas)
    End Function

    Private Function BuscarNumeroIndicadorPresenca() As Integer
        Return Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
    End Function

    Private Function BuscarNumeroInscricaoEstadualSubstitutoTributario() As String
        ' The branch comes from ed_Filial on the form, not from Variaveis.Codigo_Filial.
        Return Get_IE_ST_Entidade(CInt(txt_Cliente.Text), Variaveis.Codigo_Empresa, CInt(ed_Filial.Text), Me).ToString
    End Function

    ''' <summary>
    ''' The caller passes txt_Codigo.Text. One trailing comma is removed after trimming; for
    ''' example, "texto A, texto B, " becomes "texto A, texto B". Without a trailing comma the text
    ''' is returned untrimmed.
    ''' </summary>
    Private Function ObterObservacaoGradeTributariaPorEstado(codigoPedido As String) As String
        Dim repMater = New MaterialRepositorio(CType(RepositorioBaseEmpresarial.ObterInstancia, IRepositorioBase))
        Dim ObservacaoCfop = repMater.ObterObservacaoGradeTributaria(CInt(codigoPedido))
        If Not String.IsNullOrWhiteSpace(ObservacaoCfop) Then
            If ObservacaoCfop.Trim.Substring(ObservacaoCfop.Trim.Length - 1, 1) = "," Then
                ObservacaoCfop = ObservacaoCfop.Trim.Substring(0, ObservacaoCfop.Trim.Length - 1)
            End If
        End If
        Return ObservacaoCfop
    End Function

    Private Function FormatarMoedaBrlToUsd(valor As String) As String
        ' CDbl parses with the current culture, and Format gives four decimals without grouping,
        ' so "1.234,5" under pt-BR becomes "1234,5000" and then "1234.5000". Empty or non-numeric
        ' text makes CDbl throw.
        Return Replace(Format(CDbl(valor), "0.0000"), ",", ".")
    End Function

    Private Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String
        If String.IsNullOrWhiteSpace(valorEntrada) Then
            ' VB treats Nothing as equal to an empty string here, so an empty default also
            ' produces NULL.
            Return If(valorPadrao <> Nothing, $"'{valorPadrao.Replace("'", "''")}'", "NULL")
        End If
        Return $"'{valorEntrada.Replace("'", "''")}'"
    End Function

    Private Function IsNumerico(valorEntrada As String, Optional valorPadrao As String = Nothing) As String
        ' Any value IsNumeric rejects, including blank, becomes NULL or the given default.
        ' Accepted values are returned unchanged and unquoted.
        If Not IsNumeric(valorEntrada) Then
            Return If(valorPadrao <> Nothing, valorPadrao, "NULL")
        End If
        Return valorEntrada
    End Function

    Private Function BuscarDestinoOperacao() As TipoDestinoMovimentacao

        Dim UF_Vendedor As String = BuscarUf(CInt(txt_Vendedor.Text))
        Dim UF_Cliente As String = BuscarUf(CInt(txt_Cliente.Text))

        ' A client state that differs from the branch state gives Interestadual; a matching state
        ' gives Interna.
        If frm_Principal.st_UF.ToString <> UF_Cliente Then
            Return TipoDestinoMovimentacao.Interestadual
        ElseIf frm_Principal.st_UF.ToString = UF_Cliente Then
            Return TipoDestinoMovimentacao.Interna
        End If

        Return TipoDestinoMovimentacao.Exterior

    End Function

    ''' <summary>
    ''' Prefers the state of the entity's delivery-address city and falls back to the state of the
    ''' entity's own city when no delivery state is found.
    ''' </summary>
    Private Function BuscarUf(entidade As Integer) As String

        Dim sql As Text.StringBuilder = New Text.StringBuilder(562)
        sql.AppendLine("SELECT ISNULL(TBL_ENDERECO_ESTADOS.DS_UF, TBL_ENDERECO_CIDADES.DS_UF) AS DS_UF")
        sql.AppendLine("FROM TBL_ENTIDADES")
        sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        sql.AppendLine("LEFT JOIN TBL_ENTIDADES_ENDERECO_ENTREGA ON TBL_ENTIDADES.CD_ENTIDADE = TBL_ENTIDADES_ENDERECO_ENTREGA.CD_ENTIDADE")
        sql.AppendLine("LEFT JOIN TBL_ENDERECO_CIDADES CIDADE_ENTEGA ON TBL_ENTIDADES_ENDERECO_ENTREGA.CD_CIDADE_ENTREGA = CIDADE_ENTEGA.CD_CIDADE")
        sql.AppendLine("LEFT JOIN TBL_ENDERECO_ESTADOS ON CIDADE_ENTEGA.CD_ESTADO = TBL_ENDERECO_ESTADOS.CD_ESTADO")
        sql.AppendLine($"WHERE TBL_ENTIDADES.CD_ENTIDADE = {entidade}")

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(sql.ToString())

    End Function

#End Region

#Region "Métodos Migrados"

    ''' <summary>
    ''' Builds a receivable payment service for outgoing notes, keyed by the order code in
    ''' txt_Codigo, and copies the payments from order origin using the new note's code.
    ''' </summary>
    Private Sub CopiarPagamentosNotaVendaGerada(codigoNota As Integer)
        Dim pagamentos = New PagamentoLancamentoServico(OrigemPagamento.NotasSaida, TipoPagamento.Receber, CInt(txt_Codigo.Text))
        pagamentos.CopiarPagamentos(OrigemPagamento.Pedidos, codigoNota, False)
    End Sub

#End Region

End Class
