Imports ADODB
Imports calviFen.IntegracaoContabil.Contabilidade

Namespace Contabilizacao

    ''' <summary>
    ''' Origin of a posting, valued by its CD_ORIGEM in TBL_CONTABIL_LANCAMENTOS_CTB (the codes of
    ''' OrigemDoLancamento). The host's screens name one origin in several ways, so several names
    ''' share a code.
    ''' </summary>
    Public Enum OrigemContabilizacao
        NotasFaturamento = OrigemDoLancamento.NotasVenda
        VendasFaturamento = OrigemDoLancamento.NotasVenda
        NOTA_DE_SAIDA = OrigemDoLancamento.NotasVenda

        ContaCorrenteSaida = OrigemDoLancamento.FinSaidaViaLctoDiario
        PagamentoEmBanco = OrigemDoLancamento.FinSaidaViaLctoDiario
        C_TESOURARIA_SAIDAS = OrigemDoLancamento.FinSaidaViaLctoDiario
        TaxasCartao = OrigemDoLancamento.FinSaidaViaLctoDiario

        ContaCorrenteEntrada = OrigemDoLancamento.FinEntradaViaLctoDiario
        ReceitaEmBanco = OrigemDoLancamento.FinEntradaViaLctoDiario
        C_TESOURARIA_ENTRADAS = OrigemDoLancamento.FinEntradaViaLctoDiario
        TarifasCP = OrigemDoLancamento.FinEntradaViaLctoDiario

        Transferencia = OrigemDoLancamento.FinTransfCtaCorrente
        ContasCorrenteTransferencia = OrigemDoLancamento.FinTransfCtaCorrente
        C_TESOURARIA_TRANFERENCIAS = OrigemDoLancamento.FinTransfCtaCorrente

        BaixaTitulosAPagar = OrigemDoLancamento.SaidaBaixaCtaPagar
        C_APAGAR_BAIXAS = OrigemDoLancamento.SaidaBaixaCtaPagar

        BaixaTitulos = OrigemDoLancamento.EntradaBaixaCtaReceber
        BaixaTituloReceber = OrigemDoLancamento.EntradaBaixaCtaReceber
        C_ARECEBER_BAIXA_ADIANTAMENTO = OrigemDoLancamento.EntradaBaixaCtaReceber

        ContasAReceber = OrigemDoLancamento.EntradaLctoCabCtaReceber
        TITULOS_ARECEBER = OrigemDoLancamento.EntradaLctoCabCtaReceber
        C_ARECEBER_CABECALHO = OrigemDoLancamento.EntradaLctoCabCtaReceber
        COTA_CAPITAL = OrigemDoLancamento.EntradaLctoCabCtaReceber

        ContasPagar = OrigemDoLancamento.SaidaLctoCabCtaPagar
        TITULOS_PAGAR = OrigemDoLancamento.SaidaLctoCabCtaPagar
        TITULOS_APAGAR = OrigemDoLancamento.SaidaLctoCabCtaPagar
        C_APAGAR_CABECALHO = OrigemDoLancamento.SaidaLctoCabCtaPagar

        Baixa_de_Titulos = OrigemDoLancamento.EntradaBaixaReceberFat
        NotaFaturamentoCostumizada = OrigemDoLancamento.EntradaBaixaReceberFat
        C_ARECEBER_BAIXA_NOTAFATURAMENTO = OrigemDoLancamento.EntradaBaixaReceberFat

        Entrada = OrigemDoLancamento.NotaEntradaCompra
        NOTAS_ENTRADA = OrigemDoLancamento.NotaEntradaCompra

        OUTRAS_NOTAS_ENTRADA = OrigemDoLancamento.OutrasNotasEntrada
        RecebimentoOutrasNotas = OrigemDoLancamento.OutrasNotasEntrada
        OUTRAS_NOTAS_SAIDA = OrigemDoLancamento.OutrasNotasSaida
        PagamentoOutrasNotas = OrigemDoLancamento.OutrasNotasSaida

        Requisicao = OrigemDoLancamento.RequisicaoDeContabilizacao
        REQUISICOES = OrigemDoLancamento.RequisicaoDeContabilizacao

        OrdemProducao = OrigemDoLancamento.OrdemDeProducao
    End Enum

    ''' <summary>
    ''' Posts one document to the ledger through the database's own procedure,
    ''' SP_CONTABIL_CONTABILIZAR (document, origin, branch, instalment, item), as the host's screens
    ''' also call it. The branch is read from the document itself.
    ''' New(Conexao, Origem, Codigo) posts a document's header; a fourth numeric value names the
    ''' instalment (and a fifth the item) of a settlement. A Boolean fourth value is one of the
    ''' header options the screens pass (with the user or the keep-manual flag as fifth); the host's
    ''' own calls of the procedure hand it only the five values above, so the options are not
    ''' handed on.
    ''' </summary>
    Public Class Contabilizacao

        Private ReadOnly Cn As ADODB.Connection
        Private ReadOnly Origem As OrigemContabilizacao
        Private ReadOnly Cd_Lancamento As Integer
        Private ReadOnly Nr_Parcela As Integer = 1
        Private ReadOnly Cd_Item As Integer = 1
        Private ReadOnly X_Parcela As Boolean

        Public Sub New(ByVal Conexao As ADODB.Connection, ByVal Origem As OrigemContabilizacao, ByVal Codigo_Lancamento As Integer)
            Me.Cn = Conexao
            Me.Origem = Origem
            Me.Cd_Lancamento = Codigo_Lancamento
        End Sub

        Public Sub New(ByVal Conexao As ADODB.Connection, ByVal Origem As OrigemContabilizacao, ByVal Codigo_Lancamento As Integer, ByVal Parcela As Object, Optional ByVal Item As Object = Nothing)
            Me.New(Conexao, Origem, Codigo_Lancamento)
            If TypeOf Parcela Is Boolean Then Exit Sub
            Me.X_Parcela = True
            Me.Nr_Parcela = CInt(Parcela)
            If Item IsNot Nothing Then Me.Cd_Item = CInt(Item)
        End Sub

        ''' <summary>
        ''' A settlement named by the core's accounting parameters (CodigoLancamento, NumeroParcela,
        ''' CodigoItem and OrigemContabilizacao, whose values are the ledger's origin codes), posted on
        ''' the host's connection in Variaveis.CnBanco.
        ''' </summary>
        Public Sub New(ByVal Parametros As Object)
            Me.New(Variaveis.CnBanco, CType(CInt(Parametros.OrigemContabilizacao), OrigemContabilizacao), CInt(Parametros.CodigoLancamento), CInt(Parametros.NumeroParcela), CInt(Parametros.CodigoItem))
        End Sub

        ''' <summary>
        ''' True when the last ProcessarLancamento left postings of this document and origin; the
        ''' settlement screens post by item otherwise.
        ''' </summary>
        Public ReadOnly Property IsContabilizouProcedure As Boolean

        ''' <summary>
        ''' CD_ORIGEM handed to the procedure. A payable named by one of its instalments is that
        ''' instalment's settlement.
        ''' </summary>
        Private ReadOnly Property Cd_Origem As Integer
            Get
                If Origem = OrigemContabilizacao.ContasPagar AndAlso X_Parcela Then Return OrigemContabilizacao.C_APAGAR_BAIXAS
                Return Origem
            End Get
        End Property

        ''' <summary>
        ''' Table and key column of the document each origin posts.
        ''' </summary>
        Private Function Documento() As String()
            Select Case Cd_Origem
                Case OrigemDoLancamento.NotasVenda, OrigemDoLancamento.EntradaBaixaReceberFat
                    Return {"TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO"}
                Case OrigemDoLancamento.FinSaidaViaLctoDiario, OrigemDoLancamento.FinEntradaViaLctoDiario
                    Return {"TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "CD_LANCAMENTO"}
                Case OrigemDoLancamento.FinTransfCtaCorrente
                    Return {"TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "CD_TRANSFERENCIA"}
                Case OrigemDoLancamento.SaidaBaixaCtaPagar, OrigemDoLancamento.SaidaLctoCabCtaPagar
                    Return {"TBL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO"}
                Case OrigemDoLancamento.EntradaBaixaCtaReceber, OrigemDoLancamento.EntradaLctoCabCtaReceber
                    Return {"TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO"}
                Case OrigemDoLancamento.NotaEntradaCompra
                    Return {"TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA"}
                Case OrigemDoLancamento.OutrasNotasEntrada, OrigemDoLancamento.OutrasNotasSaida
                    Return {"TBL_NOTAS_EMITIDAS", "CD_NOTA"}
                Case OrigemDoLancamento.RequisicaoDeContabilizacao
                    Return {"TBL_REQUISICAO", "CD_REQUISICAO"}
                Case Else
                    Return {"TBL_ORDEM_PRODUCAO", "CD_ENTRADA"}
            End Select
        End Function

        Private Function Comando(ByVal Texto As String, ByVal ParamArray Valores As Object()) As ADODB.Command
            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = Cn
            Cmd.CommandType = CommandTypeEnum.adCmdText
            Cmd.CommandText = Texto
            For Each Valor As Object In Valores
                Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, Valor))
            Next
            Return Cmd
        End Function

        ''' <summary>
        ''' Posts the document and answers True; a document that is not found posts nothing and
        ''' answers False.
        ''' </summary>
        Public Function ProcessarLancamento() As Boolean
            Dim Tabela As String() = Documento()
            Dim Rs As ADODB.Recordset = Comando("SELECT CD_FILIAL FROM " & Tabela(0) & " WHERE " & Tabela(1) & " = ?", Cd_Lancamento).Execute()
            If Rs.EOF OrElse IsDBNull(Rs.Fields("CD_FILIAL").Value) Then
                Rs.Close()
                Return False
            End If
            Dim Cd_Filial As Integer = CInt(Rs.Fields("CD_FILIAL").Value)
            Rs.Close()

            Comando("{call SP_CONTABIL_CONTABILIZAR(?, ?, ?, ?, ?)}", Cd_Lancamento, Cd_Origem, Cd_Filial, Nr_Parcela, Cd_Item).Execute()
            Rs = Comando("SELECT COUNT(*) FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = ? AND CD_ORIGEM = ?", Cd_Lancamento, Cd_Origem).Execute()
            _IsContabilizouProcedure = CInt(Rs.Fields(0).Value) > 0
            Rs.Close()
            Return True
        End Function

        ''' <summary>
        ''' Removes the document's postings of this origin.
        ''' </summary>
        Public Sub ExluirLancamento()
            Comando("DELETE FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = ? AND CD_ORIGEM = ?", Cd_Lancamento, Cd_Origem).Execute()
        End Sub

    End Class

End Namespace
