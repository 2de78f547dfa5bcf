' Gathers shared helpers for a Windows Forms business application: picking a signing certificate,
' checking open forms and access to Flex balances, spreading a sales note total over a quote's
' instalments, and choosing and checking stock lots. Lot selection runs from CarregarDadosLote to
' CarregarLotesQuantidadeIndisponivel, which collects lots fully taken by the launch's items, and
' then to BuscarLoteDataMaisAntiga, which picks a lot with positive balance ordered by the date
' column that VerificarConfiguracaoSelecionadaLotes chooses. The global Variaveis holds the shared
' state: user, seller, company and branch codes scope the queries, loteIndisponivel carries the
' excluded lot codes and X_Gravar_Produto_Lote reports a split quantity. Values are placed
' directly into SQL text, so codes must already be valid SQL literals.
Imports System.Drawing.Printing
Imports System.Net.WebRequestMethods
Imports System.Text

Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports MRG.Controls.UI

Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Integracoes.IntegracoesApis.Api
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Documentos
Imports Mivorio.Empresarial.Repositorio.Filiais
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.RateiosContabeis
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Empresas
Imports Mivorio.Empresarial.Repositorio.Tributos
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.BD.Documentos
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Entities.Documentos
Imports Mivorio.Empresarial.Entities.Filiais
Imports Mivorio.Empresarial.Entities.Legados
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Entities.Tributos
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Integracao.DDA
Imports nMivorio.Feed.ObjetosNegocio
Imports nMivorio.Feed.Repositorio.Conversor
Imports Mivorio.Empresarial.DBO.Entities.Documentos
Imports Orcamento = Mivorio.Empresarial.Entities.Faturamento.Orcamento.Orcamento

Partial Public Module Funcoes


#Region "Funcoes Mivorio Empresarial v3.1"

#Region "Empresa"

    ''' <summary>
    ''' Returns a certificate from the current user's personal store that has the digital-signature
    ''' key usage. With a blank name the user picks one in a dialog; otherwise it returns the first
    ''' certificate whose subject distinguished name matches. When nothing is picked or found, it
    ''' returns an empty certificate cleared by Reset, not Nothing. Nothing comes back only when an
    ''' exception is thrown.
    ''' </summary>
    Public Function BuscarX509(ByVal nomeCertificado As String) As X509Certificate2

        Try
            Dim retorno = New X509Certificate2()

            ' "MY" is the personal certificate store. OpenExistingOnly opens the store without
            ' creating it.
            Dim store As X509Store = New X509Store("MY", StoreLocation.CurrentUser)
            store.Open(OpenFlags.OpenExistingOnly)

            Dim certificadosVigentes = New X509Certificate2Collection(store.Certificates)

            'Buscar certificados digitais válidos
            Dim certificadoByTimeValid = New X509Certificate2Collection(certificadosVigentes.Find(X509FindType.FindByTimeValid, DateTime.Now, False))

            'Buscar certificado com a chave de assinatura digital
            Dim certificadoStore = New X509Certificate2Collection(certificadosVigentes.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False))

            ' Se não informou um certificado para procurar, abre a interface de seleção...
            If (String.IsNullOrWhiteSpace(nomeCertificado)) Then

                ' SingleSelection lets the user choose only one certificate. Cancelling the dialog
                ' gives an empty collection, which the next check handles.
                Dim certificadoSelecionado = New X509Certificate2Collection(X509Certificate2UI.SelectFromCollection(certificadoStore, "Certificado(s) Digital(is) disponível(is)", "Selecione o Certificado Digital para uso no aplicativo", X509SelectionFlag.SingleSelection))

                If (certificadoSelecionado.Count = 0) Then
                    retorno.Reset()
                Else
                    retorno = certificadoSelecionado.Item(0)
                End If

            Else
                ' Se informou, localiza na coleção...
                Dim certificadosFindByThumbprint = New X509Certificate2Collection(certificadoStore.Find(X509FindType.FindBySubjectDistinguishedName, nomeCertificado, False))

                ' The search uses the subject distinguished name, not a thumbprint, so
                ' nomeCertificado must be given in that form. When several certificates match, the
                ' first one wins.
                If (certificadosFindByThumbprint.Count = 0) Then
                    retorno.Reset()
                Else
                    retorno = certificadosFindByThumbprint.Item(0)
                End If

            End If

            store.Close()

            Return retorno

        Catch ex As Exception
            ' Any failure (store, search or dialog) gives Nothing, so callers must test for both
            ' Nothing and an empty certificate.
            Return Nothing
        End Try
    End Function

#End Region

#Region "Notas"

    ''' <summary>
    ''' True when at least one form in Application.OpenForms has a Name equal to NomeFormulario.
    ''' Forms with no Name set never match a non-empty argument.
    ''' </summary>
    Public Function IsFormularioAberto(NomeFormulario As String) As Boolean

        Return [Enumerable].Where(Of Form)([Enumerable].OfType(Of Form)(Application.OpenForms), Function(f) f.Name = NomeFormulario).Count() > 0

    End Function

    ''' <summary>
    ''' Hands the form name and four fixed search-form names to Contains. Only those forms get the
    ''' newer grid column configuration.
    ''' </summary>
    Public Function IsUtilizarNovaConfiguracaoColunasGrid(NomeFormulario As String) As Boolean

        Return Contains(NomeFormulario, "frm_PesqEntidades", "frm_PesqMateriais", "frmPesquisaFlexConfiguracoes", "frmPesquisaFlexPeriodos")

    End Function

#End Region

#Region "Flex"

    ''' <summary>
    ''' The checks run in order and stop at the first that decides. User code 0 is always allowed.
    ''' Next comes the user's X_AUTORIZA_CONSULTA_FLEX_TODOS flag. Then a user linked to a seller is
    ''' allowed when that seller belongs to a Flex branch the user may access. Anyone else is
    ''' refused.
    ''' </summary>
    Public Function IsPermitirExibirFormularioSaldosFlex() As Boolean

        If (Variaveis.Codigo_Usuario = 0) Then Return True

        If (retornarValorConsulta(Of Boolean)(String.Format("Select X_AUTORIZA_CONSULTA_FLEX_TODOS FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario), False, False)) Then Return True

        If (Variaveis.Codigo_Usuario_Vendedor > 0) Then

            ' The branch-access fragment names CD_FILIAL without a table. The rename ties it to
            ' the FILIAIS_FLEX alias in the joined query.
            Dim verificaAcessoFilial = Verifica_Acesso_Filial().Replace("CD_FILIAL", "FILIAIS_FLEX.CD_FILIAL")

            Dim sql = New StringBuilder()
            sql.Append("Select TOP(1) 1")
            sql.Append("  FROM dbo.TBL_FLEX_FILIAIS FILIAIS_FLEX ")
            sql.Append("  JOIN dbo.TBL_FLEX_VENDEDORES VENDEDORES_FLEX ")
            sql.Append("    ON FILIAIS_FLEX.CD_FILIAL_FLEX = VENDEDORES_FLEX.CD_FILIAL_FLEX ")
            sql.Append(String.Format("WHERE VENDEDORES_FLEX.CD_VENDEDOR = {0} ", Variaveis.Codigo_Usuario_Vendedor))
            ' An empty access fragment adds no condition, so every Flex branch of the seller
            ' counts.
            sql.Append(IIf(String.IsNullOrEmpty(verificaAcessoFilial), "", $" AND {verificaAcessoFilial}").ToString())

            ' TOP(1) 1 returns a row only when at least one seller/branch link exists, and that
            ' row reads as True.
            Return retornarValorConsulta(Of Boolean)(sql.ToString(), False, False)

        Else

            Return False

        End If

    End Function

#End Region

#Region "Contas Parcelas"

    ''' <summary>
    ''' Builds the instalment values for a sales note from its quote's instalments. Each quote
    ''' instalment goes through CalculaValorParcelaNota, which receives the quote's net total and
    ''' the note's VL_TOTAL, and then through AjustarValorAdicional. The rounding difference against
    ''' the adjusted note total is put on the first instalment. Example: note 100.00, fixed addition
    ''' 2.00, three instalments of 33.33 each. Each becomes 35.33, summing 105.99. The target is
    ''' 100+2+2×2 = 106.00, so the first instalment becomes 35.34.
    ''' </summary>
    Private Function AjustarParcelasNotaFiscalVenda(ByVal codigoLancamento As Integer, ByVal Tabela As String, codigoOrcamento As Integer) As List(Of Decimal)
        Dim parcelasNotaFiscal = New List(Of Decimal)
        Dim RepositorioBase = RepositorioBaseEmpresarial.ObterInstancia
        Dim tabelaOrcamento As Orcamento = RepositorioBase.BuscarPorQuery(Of Orcamento)($"{Orcamento.ObterSQL} WHERE (CD_ORCAMENTO = {codigoOrcamento})")
        Dim tabelaFormaPagamento As FinanceiroFormasPagamento = RepositorioBase.BuscarPorQuery(Of FinanceiroFormasPagamento)($"Select VL_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = {tabelaOrcamento.CodigoFormaPagamento})")
        Dim quantidadeParcelas As Integer = RepositorioBase.BuscarPorQuery(Of Integer)($"select  count(*) from TBL_ORCAMENTOS_PARCELAS WHERE CD_ORCAMENTO = {tabelaOrcamento.CodigoOrcamento}")
        Dim valorTotalPesquisa As Decimal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"Select VL_TOTAL FROM {Tabela} WHERE CD_LANCAMENTO = {codigoLancamento}")
        ' Net quote total: goods plus IPI, ICMS substitution, other charges and freight, minus
        ' item, service and general discounts.
        Dim valorTotal As Decimal = tabelaOrcamento.ValorTotal + tabelaOrcamento.ValorIpi + tabelaOrcamento.ValorIcmsSubst + tabelaOrcamento.ValorOutras + tabelaOrcamento.ValorFrete - (tabelaOrcamento.ValorDescontoItens + tabelaOrcamento.ValorDescontoServicos + tabelaOrcamento.ValorDesconto)
        Dim tabelaOrcamentoParcelas As IEnumerable(Of Decimal) = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of Decimal)($"Select VL_PARCELA FROM TBL_ORCAMENTOS_PARCELAS WHERE CD_ORCAMENTO = {codigoOrcamento} ORDER BY NR_PARCELA")
        Dim valorUnitadioParcela As Decimal = Decimal.Zero
        Dim valorCalculado As Decimal
        Dim parcelasTotaldaNota As Decimal

        ' With no quote instalments, the empty list returns here, before parcelasNotaFiscal(0) is
        ' indexed below.
        If (tabelaOrcamentoParcelas.Count = 0) Then Return parcelasNotaFiscal

        For Each tabelaParcela In tabelaOrcamentoParcelas

            valorUnitadioParcela = CalculaValorParcelaNota(valorTotal, valorTotalPesquisa, tabelaParcela)
            parcelasNotaFiscal.Add(AjustarValorAdicional(valorUnitadioParcela, codigoOrcamento, tabelaFormaPagamento))

        Next

        valorCalculado = parcelasNotaFiscal.Sum(Function(item) item)

        If (tabelaFormaPagamento.vlAdicionalParcelas > 0) Then

            ' AjustarValorAdicional adds the fixed addition to the total only once, but every
            ' instalment received it. The extra (n−1) additions keep the target comparable with
            ' the instalment sum.
            valorTotalPesquisa = AjustarValorAdicional(valorTotalPesquisa, codigoOrcamento, tabelaFormaPagamento) + (Math.Round(tabelaFormaPagamento.vlAdicionalParcelas, 2) * (quantidadeParcelas - 1))

        Else

            valorTotalPesquisa = AjustarValorAdicional(valorTotalPesquisa, codigoOrcamento, tabelaFormaPagamento)

        End If

        ' Only the first instalment absorbs the difference, up or down, so the returned list
        ' always sums exactly to the adjusted note total.
        If (valorCalculado > valorTotalPesquisa) Then

            parcelasNotaFiscal(0) -= (valorCalculado - valorTotalPesquisa)

        ElseIf (valorTotalPesquisa > valorCalculado) Then

            parcelasNotaFiscal(0) += (valorTotalPesquisa - valorCalculado)

        End If

        Return parcelasNotaFiscal

    End Function

    ''' <summary>
    ''' Adds the percentage surcharge first, then the fixed surcharge, each rounded to two decimals,
    ''' so the fixed part is never scaled. Example: 100.00 with 2.5% and 1.234 gives 100.00+2.50 =
    ''' 102.50, then +1.23 = 103.73. Zero or negative settings leave the value unchanged.
    ''' </summary>
    Private Function AjustarValorAdicional(ByVal valorPadrao As Decimal, ByVal codigoOrcamento As String, ByVal tabelaFormaPagamento As FinanceiroFormasPagamento) As Decimal

        If (tabelaFormaPagamento.prAdicionalParcelas > 0) Then

            valorPadrao += Math.Round(valorPadrao * (tabelaFormaPagamento.prAdicionalParcelas / 100), 2)

        End If

        If (tabelaFormaPagamento.vlAdicionalParcelas > 0) Then

            valorPadrao += Math.Round(tabelaFormaPagamento.vlAdicionalParcelas, 2)

        End If

        Return valorPadrao

    End Function

#End Region

#Region "Lote"

    ''' <summary>
    ''' Retorna qual o lote, de acordo com a configuração selecionada na tela de Lotes.
    ''' </summary>
    ''' <param name="lotesIndisponiveis">Caso tenha lote que esteja sendo usados parem em outras tabelas, deverá ser passado aqui.</param>
    Public Sub BuscarLoteDataMaisAntiga(ByVal codigoMaterial As String, ByRef codigolote As String, ByRef descricaolote As String, ByVal ordenacaoCrescente As Boolean, Optional ByVal lotesIndisponiveis As String = "", Optional ByRef dataLote As Date? = Nothing)

        ' When no lot criterion is configured, the method exits at once and leaves codigolote,
        ' descricaolote and dataLote as the caller passed them.
        Dim rsLote = New ADODB.Recordset
        Dim criterio = VerificarConfiguracaoSelecionadaLotes()

        If (criterio = "") Then Exit Sub

        Call BuscarConfiguracaoFaturamentoBuscaLotesAutomaticamente()

        With rsLote
            .ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor is used so that RecordCount returns the real row count that the
            ' check below relies on.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            'Busca o Lote mais antigo  
            Dim sSQL As New StringBuilder()
            ' criterio is a column name from VerificarConfiguracaoSelecionadaLotes, used both as
            ' the returned DATA_LOTE and as the sort key.
            sSQL.AppendLine($"Select TOP 1 TBL_LOTES.DS_LOTE, TBL_LOTES.CD_LOTE, TBL_LOTES.{criterio} AS DATA_LOTE ")
            sSQL.AppendLine("FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES")
            sSQL.AppendLine("LEFT OUTER JOIN TBL_LOTES On TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_LOTE = TBL_LOTES.CD_LOTE")
            sSQL.AppendLine($"WHERE TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_MATERIAL = {codigoMaterial} And ")
            sSQL.AppendLine($"TBL_LOTES.{criterio} Is Not NULL")
            sSQL.AppendLine($"And TBL_LOTES.CD_EMPRESA = {Variaveis.Codigo_Empresa} And TBL_LOTES.CD_FILIAL = {Variaveis.Codigo_Filial}")

            ' lotesIndisponiveis must be a comma-separated list of lot codes, because it goes
            ' straight into NOT IN.
            If lotesIndisponiveis <> "" Then
                sSQL.AppendLine($"And TBL_LOTES.CD_LOTE Not In ({lotesIndisponiveis})")
            End If

            sSQL.AppendLine($"GROUP BY TBL_LOTES.CD_LOTE, TBL_LOTES.DS_LOTE, TBL_LOTES.{criterio}")
            ' Only lots whose summed entries exceed summed exits for this material qualify, so
            ' empty or overdrawn lots are skipped.
            sSQL.AppendLine("HAVING SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_ENTRADA) - SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_SAIDA) > 0")
            ' Ascending order gives the earliest date (oldest entry or nearest expiry); descending
            ' gives the latest.
            sSQL.AppendLine($"ORDER BY TBL_LOTES.{criterio} {(If(ordenacaoCrescente, "ASC", "DESC"))}")

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rsLote, sSQL.ToString)

            If .RecordCount > 0 Then
                codigolote = CStr(.Fields("CD_LOTE").Value)
                descricaolote = CStr(.Fields("DS_LOTE").Value)
                dataLote = CType(.Fields("DATA_LOTE").Value, Date?)
            Else

                ' Fallback when no dated lot has balance: the repository's oldest registered lot.
                ' dataLote is not set on this path.
                Dim listaLote As Object = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarLoteComCadastroMaisAntigo(CInt(Variaveis.Codigo_Filial), CInt(Variaveis.Codigo_Empresa), lotesIndisponiveis, codigoMaterial)

                If (listaLote IsNot Nothing) Then

                    ' The result is late-bound. When it holds several rows, the last one iterated
                    ' supplies the code and description.
                    For Each tabelaLote In listaLote

                        codigolote = tabelaLote.CD_LOTE
                        descricaolote = tabelaLote.DS_LOTE

                    Next

                Else
                    codigolote = ""
                    descricaolote = ""
                End If

            End If

            .Close()
            rsLote = Nothing
        End With

    End Sub


    ''' <summary>
    ''' Buscar a configuração de Lote Automático Informando a data mais antiga que o lote irá vencer.
    ''' </summary>
    Public Function BuscarConfiguracaoFaturamentoBuscaLotesAutomaticamente() As Integer

        ' Reads the company/branch billing setting. VerificarConfiguracaoSelecionadaLotes treats 1
        ' as entry date and 2 as expiry date.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT NR_BUSCAR_LOTE_AUTOMATICAMENTE FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")

    End Function


    ''' <summary>
    ''' Verifica a disponibilidade em estoque de cada ITEM e se existe mais de uma linha de material com a mesma Lote.
    ''' </summary>
    Public Sub VerificaEstoqueDisponivelLote(ByRef produto As Produto, Optional codigoItem As Long = 0, Optional tabela As String = "", Optional filtro As String = "")

        ' Caps a line's quantity at what is left in its lot. The quantity already saved for this
        ' same item is removed from the lot's committed sum, so editing a line does not count it
        ' twice. Example: lot 10, committed 12 including 4 saved for this item, request 5. Then 10
        ' < 8+5, the remaining lot quantity is 2, NumeroQuantidadeOld becomes 2, NumeroQuantidade
        ' becomes the excess 3, and X_Gravar_Produto_Lote is set to True.
        Try

            Dim saldotemp As Decimal = 0
            Dim saldoNovo As Decimal = 0

            'verifica a quantidade do mesmo material em outras linhas de itens
            Dim quantidadeItemGravado As Decimal = BuscarQuantidadeItemGravado(produto.CodigoLancamento, produto.CodigoMaterial, codigoItem, tabela, filtro)

            ' Requests that still fit in the lot skip the split and clear the global flag.
            If CDbl(produto.QuantidadeLote) < CDbl(produto.SomaQuantidadeItemLote - quantidadeItemGravado) + CDbl(produto.NumeroQuantidade) Then

                ' Remaining lot quantity = lot total − (committed − this item's saved quantity).
                saldotemp = (produto.SomaQuantidadeItemLote - quantidadeItemGravado - produto.QuantidadeLote) * -1

                If (produto.NumeroQuantidade > saldotemp) Then
                    saldoNovo = (saldotemp - produto.NumeroQuantidade) * -1
                    produto.NumeroQuantidadeOld = saldotemp
                Else
                    saldoNovo = produto.NumeroQuantidade - saldotemp
                End If

                produto.NumeroQuantidade = saldoNovo

                Variaveis.X_Gravar_Produto_Lote = True
            Else
                Variaveis.X_Gravar_Produto_Lote = False
            End If

        Catch ex As Exception
            ' Any error, including one from the query, is rethrown with this fixed message only.
            Throw New Exception("Erro ao buscar o Lote Disponivel")
        End Try

    End Sub

    ''' <summary>
    ''' Verifica se utiliza é necessário utilizar ValidarAlmoxarifado
    ''' </summary>
    Public Function ValidarAlmoxarifado(ByVal campoProduto As System.Windows.Forms.Control, ByVal campoAlmoxarifado As System.Windows.Forms.Control, ByVal quantidade As Decimal) As Boolean

        ' An empty warehouse field is read as warehouse 0. The product field must hold an integer,
        ' or CInt throws.
        Dim estoqueAlmoxarifado = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterNumeroEstoqueMaterial(CInt(campoProduto.Text), CInt(If(campoAlmoxarifado.Text = "", 0, campoAlmoxarifado.Text)))

        ' When no stock row comes back, validation passes. A warning appears only when a row
        ' exists and its stock is below the requested quantity.
        If estoqueAlmoxarifado IsNot Nothing AndAlso estoqueAlmoxarifado.NumeroEstoque < quantidade Then
            RetornarAvisoMaterialAlmoxarifadoSaldoNegativo(estoqueAlmoxarifado, quantidade)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Exibe o aviso de quantidade solicitada maior que o estoque disponível no almoxarifado.
    ''' </summary>
    Private Sub RetornarAvisoMaterialAlmoxarifadoSaldoNegativo(ByVal estoqueAlmoxarifado As MaterialEstoqueAlmoxarifado, ByVal quantidadeApontada As Decimal)

        ' Builds a multi-line message with available stock, requested quantity and the product
        ' code and description.
        Dim msg = New Text.StringBuilder()

        msg.AppendLine("Quantidade Solicitada Indisponível no Estoque.")
        msg.AppendLine($"Estoque Disponível: {estoqueAlmoxarifado.NumeroEstoque}")
        msg.AppendLine($"Quantidade Solicitada: {quantidadeApontada}")
        msg.AppendLine($"PRODUTO: {estoqueAlmoxarifado.CodigoMaterial} - {estoqueAlmoxarifado.DescricaoMaterial}")

        MessageBox.Show(msg.ToString(), "Mivorio Empresarial", MessageBoxButtons.OK)

    End Sub

    ''' <summary>
    ''' verifica a quantidade do mesmo material em outras linhas de itens.
    ''' </summary>
    Private Function BuscarQuantidadeItemGravado(ByVal codigolancamento As String, ByVal codigoMaterial As String, ByVal codigoItem As String, ByVal tabela As String, ByVal filtro As String) As Decimal

        ' filtro is placed right after WHERE, so it must be a complete SQL condition. Consumption
        ' rows in TBL_ORDEM_PRODUCAO_CONSUMO read NR_QUANTIDADE_APONTADA; other tables read
        ' NR_QUANTIDADE.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT {If(tabela = "TBL_ORDEM_PRODUCAO_CONSUMO", "NR_QUANTIDADE_APONTADA", "NR_QUANTIDADE")} FROM {tabela} WHERE {filtro} AND CD_MATERIAL = {codigoMaterial} AND CD_ITEM = {codigoItem}")

    End Function

    ''' <summary>
    ''' Busca o maior lote disponivel para conseguir modificar para o proximo lote.
    ''' </summary>
    Public Sub CarregarDadosLote(ByVal codigoLancamento As String, codigoProduto As String, ByRef codigoLote As String, ByRef descricaoLote As String, lotesIndisponiveis As List(Of Produto), ByVal tabela As String, ByVal ordenacaoCrescente As Boolean, Optional ByVal validaDataLote As Boolean = False, Optional ByRef dataLote As Date? = Nothing)


        ' This call rebuilds lotesIndisponiveis from the launch's items, unless codigoLancamento
        ' is empty, in which case the list the caller passed is used as it is.
        Call Funcoes.CarregarLotesQuantidadeIndisponivel(codigoLancamento, tabela, lotesIndisponiveis)

        ' The global exclusion list is reset here and then filled only with lots of this product.
        Variaveis.loteIndisponivel = ""

        For Each lote In lotesIndisponiveis

            ' Lots of other materials are ignored, and an empty product code excludes nothing.
            If (codigoProduto <> "" AndAlso codigoProduto = lote.CodigoMaterial) Then

                Variaveis.loteIndisponivel += If(Variaveis.loteIndisponivel = "", "", ",") + CStr(lote.CodigoLote)

            End If

        Next

        ' Without validaDataLote, dataLote is not passed, so the caller's value stays unchanged.
        If Not validaDataLote Then

            Call Funcoes.BuscarLoteDataMaisAntiga(codigoProduto, codigoLote, descricaoLote, ordenacaoCrescente, Variaveis.loteIndisponivel)

            Return

        End If

        Call Funcoes.BuscarLoteDataMaisAntiga(codigoProduto, codigoLote, descricaoLote, ordenacaoCrescente, Variaveis.loteIndisponivel, dataLote)

    End Sub

    ''' <summary>
    ''' Carrega a quantidade disponível em todos os lotes
    ''' </summary>
    Public Function BuscarQuantidadeTotalDisponivelLote(ByVal codigoProduto As String) As Decimal

        ' Net balance over all lots of the product in the current company and branch, read from
        ' the SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES view.
        Dim SQL = New System.Text.StringBuilder()

        SQL.AppendLine("SELECT SUM(NR_ENTRADA) - SUM(NR_SAIDA)")
        SQL.AppendLine("FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES")
        SQL.AppendLine($"WHERE (CD_MATERIAL = {codigoProduto})")
        SQL.AppendLine($"  AND (CD_FILIAL = {Variaveis.Codigo_Filial})")
        SQL.AppendLine($"  AND (CD_EMPRESA = {Variaveis.Codigo_Empresa})")

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(SQL.ToString())

    End Function


    ''' <summary>
    ''' verificar a qual data ira usar de critério de renovação do Lote.
    ''' </summary>
    Private Function VerificarConfiguracaoSelecionadaLotes() As String

        ' Maps the billing setting to a TBL_LOTES date column: 1 gives DT_ENTRADA. 2 gives
        ' DT_VENCIMENTO, or DT_VENCIMENTO_SUSPENSAO_TRIBUTOS when the company's NR_TIPO_EMPRESA is
        ' 13. Any other value gives an empty string, which callers treat as no automatic lot
        ' choice.
        Dim configuracao = Funcoes.BuscarConfiguracaoFaturamentoBuscaLotesAutomaticamente()

        If configuracao = 1 Then 'data de entrada.

            Return "DT_ENTRADA"

        ElseIf configuracao = 2 Then 'data de vencimento

            Dim tipoEmpresa = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}")

            If (tipoEmpresa = 13) Then

                Return "DT_VENCIMENTO_SUSPENSAO_TRIBUTOS"

            Else

                Return "DT_VENCIMENTO"

            End If

        End If
        Return ""

    End Function

    ''' <summary>
    ''' Verifica se o lote manual posui data.
    ''' </summary>
    Public Function VerificarExistenciaDataLote(ByVal codigoProduto As String, ByVal codigoLote As String) As String

        ' Returns the configured date of a given lot of the product as text, looking only at rows
        ' where that date is filled.
        Dim configuracao = Funcoes.VerificarConfiguracaoSelecionadaLotes()

        Dim SQL = New System.Text.StringBuilder()

        SQL.AppendLine($"SELECT TOP 1 TBL_LOTES.{configuracao}")
        SQL.AppendLine("FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES")
        SQL.AppendLine("LEFT OUTER JOIN TBL_LOTES ON TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_LOTE = TBL_LOTES.CD_LOTE")
        SQL.AppendLine($"WHERE TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_MATERIAL = {codigoProduto} AND TBL_LOTES.CD_LOTE = {codigoLote} AND TBL_LOTES.CD_EMPRESA = {Variaveis.Codigo_Empresa} AND TBL_LOTES.CD_FILIAL = {Variaveis.Codigo_Filial}")
        SQL.AppendLine($"AND TBL_LOTES.{configuracao} IS NOT NULL")

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(SQL.ToString)

    End Function

    ''' <summary>
    ''' Carrega a lista de lote na lista listIndisponiveis onde o lote foi totalmente apontado a quantidade em itens
    ''' </summary>
    Public Sub CarregarLotesQuantidadeIndisponivel(ByVal codigoLancamento As String, ByVal tabela As String, ByRef listIndisponiveis As List(Of Produto))

        ' With no launch code, the list is not cleared and the global exclusion list is left
        ' untouched.
        If String.IsNullOrEmpty(codigoLancamento) Then Return

        Dim items = CarregaItensNota(codigoLancamento, tabela)

        ' Clear changes the caller's list in place, so old entries never carry over into the new
        ' result.
        listIndisponiveis.Clear()

        If items.Count = 0 Then
            Variaveis.loteIndisponivel = ""
        Else
            For Each item In items

                Dim quantidadeLote = BuscarQuantidadeLote(item.CodigoMaterial, item.CodigoLote)

                ' A lot is marked unavailable when the launch's items already account for its
                ' whole quantity. Duplicated lots only repeat codes in the later NOT IN list.
                If CDbl(item.SomaQuantidadeItemLote) = CDbl(quantidadeLote) Then listIndisponiveis.Add(item)

            Next
        End If

    End Sub

#End Region

#End Region

End Module
