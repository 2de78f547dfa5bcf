' Brings stored contract amounts in line with today's exchange rate for each currency.
' AtualizarCotacaoContratos first lists the currencies used by the contracts that match a
' caller-supplied SQL filter. For each currency it gets a rate from BuscarCotacaoMoeda and runs
' three UPDATE statements, one each for the contracts, their fixed-value items and their
' variable-value items. Each builder receives the same filter text and rewrites it by string
' replacement to suit the tables in its query. The file also declares the billing-frequency
' enumeration.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios
Imports nMivorio.Feed.DBO.Repositorio
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.Servico
Imports nMivorio.Feed
Imports nMivorio.Feed.Utils.FastReport.Funcoes

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

#Region "Atualizar Valores Contratos"
    ''' <summary>
    ''' Each currency's three updates share one Try. If one throws, the rest for that currency are
    ''' skipped, a message names the currency, and the loop moves on to the next currency. The rate
    ''' is looked up again for each of the three statements.
    ''' </summary>
    Private Sub AtualizarCotacaoContratos(ByVal Filtro As String)
        Dim _BD As RepositorioBase = RepositorioBaseEmpresarial.ObterInstancia
        Dim _MoedasContratos As IEnumerable = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(RetornarSqlPesquisaMoedas(Filtro))

        ' DoEvents lets the status label repaint before the update loop blocks the UI thread.
        frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação das Moedas"
        Application.DoEvents()

        For Each _Moeda In _MoedasContratos
            Try
                _BD.ExecutarComando(RetornarSqlAtualizacaoCotacaoContratos(Filtro, _Moeda.CD_MOEDA, BuscarCotacaoMoeda(_Moeda.CD_MOEDA)))
                _BD.ExecutarComando(RetornarSqlAtualizacaoContratosServicosFixos(Filtro, _Moeda.CD_MOEDA, BuscarCotacaoMoeda(_Moeda.CD_MOEDA)))
                _BD.ExecutarComando(RetornarSqlAtualizacaoContratosServicosVariavies(Filtro, _Moeda.CD_MOEDA, BuscarCotacaoMoeda(_Moeda.CD_MOEDA)))
            Catch ex As Exception
                MsgBox(String.Format("Não foi possível atualizar a cotação da moeda {0}, verifique cadastro da moeda.", _Moeda.DS_MOEDA), MsgBoxStyle.Information, "Atenção")
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Prefers a rate already recorded today in SEL_FINANCEIRO_MOEDAS_COTACAO. When no row exists,
    ''' the FinanceiroMoeda service is asked instead, and its selling value (ValorVenda) is
    ''' returned.
    ''' </summary>
    Private Function BuscarCotacaoMoeda(ByVal codigoMoeda As Object) As Decimal
        Dim _cotacaoMoeda = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaCotacaoBase(codigoMoeda))

        If Not IsNothing(_cotacaoMoeda) Then
            Return _cotacaoMoeda.VL_COTACAO
        Else
            Dim _Servico As New Servico.FinanceiroMoeda(Variaveis.Codigo_Usuario)

            _Servico.BuscarCotacaoMoeda(CInt(codigoMoeda), "")
            Return _Servico.CotacaoMoeda.ValorVenda
        End If
    End Function

    Public Function RetornarSqlPesquisaCotacaoBase(ByVal codigoMoeda As Object) As String
        Dim _stSQL As New System.Text.StringBuilder

        _stSQL.AppendLine("SELECT VL_COTACAO ")
        _stSQL.AppendLine("FROM SEL_FINANCEIRO_MOEDAS_COTACAO ")
        ' Casting DT_CADASTRO to DATE and comparing with today's yyyy-MM-dd string matches a rate
        ' recorded at any time of day today.
        _stSQL.AppendLine(String.Format("WHERE CAST(DT_CADASTRO AS DATE) = '{0}' AND CD_MOEDA = {1}", Date.Now.ToString("yyyy-MM-dd"), codigoMoeda))

        Return _stSQL.ToString
    End Function

    ''' <summary>
    ''' The filter was written against SRE_TMP_CONTRATOS_GESTAO, so that table name is swapped for
    ''' TBL_CONTRATOS_GESTAO and the quantity condition is dropped. Currencies are therefore found
    ''' regardless of quantity. Only currencies that have a central-bank code are returned.
    ''' </summary>
    Public Function RetornarSqlPesquisaMoedas(ByVal Filtro As String) As String
        Dim _stSQL As New System.Text.StringBuilder

        _stSQL.AppendLine("SELECT TBL_CONTRATOS_GESTAO.CD_MOEDA, DS_MOEDA ")
        _stSQL.AppendLine("FROM DBO.TBL_CONTRATOS_GESTAO ")
        _stSQL.AppendLine("JOIN TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_CONTRATOS_GESTAO.CD_MOEDA")
        _stSQL.AppendLine("LEFT JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_CONTRATOS_GESTAO.CD_ENTIDADE")
        _stSQL.AppendLine(String.Format("WHERE {0} AND TBL_CONTRATOS_GESTAO.CD_MOEDA IS NOT NULL AND TBL_FINANCEIRO_MOEDAS.CD_MOEDA_BANCO_CENTRAL IS NOT NULL", Filtro.Replace("SRE_TMP_CONTRATOS_GESTAO", "TBL_CONTRATOS_GESTAO").Replace(" AND (NR_QUANTIDADE > 0)", "")))
        ' Grouping returns one row per currency, so the caller refreshes each currency once.
        _stSQL.AppendLine("GROUP BY TBL_CONTRATOS_GESTAO.CD_MOEDA, DS_MOEDA")

        Return _stSQL.ToString
    End Function

    ''' <summary>
    ''' Sets VL_CONTRATO to VL_CONVERTIDO times the rate, rounded to 2 decimals, and stores the rate
    ''' used. For example, 100.00 at 5.1234 becomes 512.34.
    ''' </summary>
    Private Function RetornarSqlAtualizacaoCotacaoContratos(ByVal Filtro As String, ByVal codigoMoeda As Integer, ByVal cotacaoMoeda As Decimal) As String
        Dim _stSQL As New System.Text.StringBuilder

        _stSQL.AppendLine("UPDATE TBL_CONTRATOS_GESTAO ")
        ' Decimal.ToString follows the current culture. Swapping the comma for a dot keeps the SQL
        ' literal valid, so "5,1234" is written as 5.1234.
        _stSQL.AppendLine(String.Format("SET TBL_CONTRATOS_GESTAO.VL_CONTRATO  = ROUND((TBL_CONTRATOS_GESTAO.VL_CONVERTIDO  * {0}),2) , ", cotacaoMoeda.ToString.Replace(",", ".")))
        _stSQL.AppendLine(String.Format("    VL_COTACAO = {0} ", cotacaoMoeda.ToString.Replace(",", ".")))
        _stSQL.AppendLine("FROM TBL_CONTRATOS_GESTAO ")
        ' The inner join leaves out contracts with no matching entity. The left join keeps
        ' contracts without a group while exposing group columns to the filter.
        _stSQL.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_CONTRATOS_GESTAO.CD_ENTIDADE ")
        _stSQL.AppendLine("LEFT OUTER JOIN TBL_ENTIDADES_GRUPO ON TBL_ENTIDADES.CD_GRUPO = TBL_ENTIDADES_GRUPO.CD_GRUPO ")
        ' The quantity condition is removed here too, so the update is not limited by quantity.
        _stSQL.AppendLine(String.Format("WHERE {0} AND TBL_CONTRATOS_GESTAO.CD_MOEDA = {1}", Filtro.Replace("AND (NR_QUANTIDADE > 0)", ""), codigoMoeda))

        Return _stSQL.ToString
    End Function

#Region "Atualizar Contratos de Serviços Fixos"
    ''' <summary>
    ''' Recomputes VL_VALOR from VL_CONVERTIDO for active fixed-value items that belong to active
    ''' contracts in the given currency.
    ''' </summary>
    Private Function RetornarSqlAtualizacaoContratosServicosFixos(ByVal Filtro As String, ByVal codigoMoeda As Integer, ByVal cotacaoMoeda As Decimal) As String
        Dim _stSQL As New System.Text.StringBuilder

        ' These rewrites qualify DT_FIM and the CD_CONTRATO conditions with the fixed-value table
        ' so they refer to its columns. The condition that follows "))" is pointed at the contract
        ' table instead.
        Filtro = Filtro.Replace("DT_FIM", "TBL_CONTRATOS_GESTAO_VALORES_FIXOS.DT_FIM")
        Filtro = Filtro.Replace("(CD_CONTRATO >= 0)", "(TBL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_CONTRATO >= 0)")
        Filtro = Filtro.Replace("CD_CONTRATO IN", "TBL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_CONTRATO IN")
        Filtro = Filtro.Replace("IS NULL) AND (CD_CONTRATO =", "IS NULL) AND (TBL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_CONTRATO =")
        Filtro = Filtro.Replace(")) AND (CD_CONTRATO =", ")) AND (TBL_CONTRATOS_GESTAO.CD_CONTRATO =")


        _stSQL.AppendLine("UPDATE TBL_CONTRATOS_GESTAO_VALORES_FIXOS")
        _stSQL.AppendLine(String.Format("   SET VL_VALOR = round((TBL_CONTRATOS_GESTAO_VALORES_FIXOS.VL_CONVERTIDO * {0}),2)", cotacaoMoeda.ToString.Replace(",", ".")))
        _stSQL.AppendLine("FROM TBL_CONTRATOS_GESTAO_VALORES_FIXOS")
        _stSQL.AppendLine("INNER JOIN TBL_CONTRATOS_GESTAO ON TBL_CONTRATOS_GESTAO.CD_CONTRATO = TBL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_CONTRATO AND")
        _stSQL.AppendLine("                                   TBL_CONTRATOS_GESTAO.X_ATIVO = 1")
        _stSQL.AppendLine(String.Format("WHERE {0} AND CD_MOEDA = {1} AND TBL_CONTRATOS_GESTAO_VALORES_FIXOS.X_ATIVO = 1", Filtro, codigoMoeda))

        Return _stSQL.ToString
    End Function
#End Region

#Region "Atualizar Contratos de Serviços Variaveis"
    ''' <summary>
    ''' Recomputes VL_UNITARIO for active variable-value items. These are linked to active contracts
    ''' through CD_CONTRATO_VINCULADO rather than CD_CONTRATO. Only DT_FIM in the filter is
    ''' qualified, with the variable-value table.
    ''' </summary>
    Private Function RetornarSqlAtualizacaoContratosServicosVariavies(ByVal Filtro As String, ByVal codigoMoeda As Integer, ByVal cotacaoMoeda As Decimal) As String
        Dim _stSQL As New System.Text.StringBuilder

        _stSQL.AppendLine("UPDATE TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS")
        _stSQL.AppendLine(String.Format("   SET VL_UNITARIO = round((TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.VL_CONVERTIDO * {0}),2)", cotacaoMoeda.ToString.Replace(",", ".")))
        _stSQL.AppendLine("FROM TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS")
        _stSQL.AppendLine("INNER JOIN TBL_CONTRATOS_GESTAO ON TBL_CONTRATOS_GESTAO.CD_CONTRATO = TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_CONTRATO_VINCULADO AND")
        _stSQL.AppendLine("                                   TBL_CONTRATOS_GESTAO.X_ATIVO = 1")
        _stSQL.AppendLine(String.Format("WHERE {0} AND CD_MOEDA = {1} AND TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.X_ATIVO = 1", Filtro.Replace("DT_FIM", "TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.DT_FIM"), codigoMoeda))

        Return _stSQL.ToString
    End Function
#End Region

#End Region

#Region "Enumerations e Classes"
    ''' <summary>
    ''' Billing frequency, with explicit values from 0 to 5. NaoInformado is 0, which is also the
    ''' default value of an unset field of this enum.
    ''' </summary>
    Public Enum FormaDeFaturamento
        NaoInformado = 0
        Diario = 1
        Dezena = 2
        Quinzena = 3
        Mensal = 4
        Especial = 5
    End Enum

#End Region

End Class
