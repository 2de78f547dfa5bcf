using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Excecoes;
using Mivorio.Empresarial.Entities.Faturamento;
using TipoPagamento = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento;
using TipoPagamentoForma = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The payments of one sales document (order, quotation, service order, invoice, other note) and
    /// their instalments, as 026's screens generate them: a payment takes the header's payment term,
    /// wallet and total; its instalments follow the term's day offsets (TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS,
    /// one instalment per row, due on the emission date plus NR_DIAS), the value split evenly and cut to
    /// cents, the cents left over going to the first instalment when the term says so
    /// (X_GERAR_DIFERENCA_PRIMEIRA_PARCELA), else to the last, as 026's NF-e import does; an instalment below
    /// the term's minimum (VL_MINIMO_PARCELA) throws ValorMinimoPermitidoParcelaExcecao once the rows
    /// are written (the screens then remove the document's payments).
    /// </summary>
    public class PagamentoLancamentoServico
    {
        private sealed class Tabelas
        {
            public string Cabecalho;
            public string Chave;
            public string Parcelas;
            public string Pagamentos;
        }

        // The document tables, the key of the header and of the instalments, and the payment lines
        // (keyed by CD_LANCAMENTO), as 026's own SQL names them.
        private static readonly Tabelas Pedidos = new Tabelas { Cabecalho = "TBL_PEDIDOS", Chave = "CD_PEDIDO", Parcelas = "TBL_PEDIDOS_PARCELAS", Pagamentos = "TBL_PEDIDOS_FORMAS_PAGAMENTO" };
        private static readonly Tabelas Orcamentos = new Tabelas { Cabecalho = "TBL_ORCAMENTOS", Chave = "CD_ORCAMENTO", Parcelas = "TBL_ORCAMENTOS_PARCELAS", Pagamentos = "TBL_ORCAMENTOS_FORMAS_PAGAMENTO" };
        private static readonly Tabelas OrdensServico = new Tabelas { Cabecalho = "TBL_ORDEM_SERVICO", Chave = "CD_ORDEM", Parcelas = "TBL_ORDEM_SERVICO_PARCELAS", Pagamentos = "TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO" };
        private static readonly Tabelas Notas = new Tabelas { Cabecalho = "TBL_NOTAS_FATURAMENTO", Chave = "CD_LANCAMENTO", Parcelas = "TBL_NOTAS_FATURAMENTO_PARCELAS", Pagamentos = "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO" };
        private static readonly Tabelas OutrasNotas = new Tabelas { Cabecalho = "TBL_NOTAS_EMITIDAS", Chave = "CD_NOTA", Parcelas = "TBL_NOTAS_EMITIDAS_PARCELAS", Pagamentos = "TBL_NOTAS_EMITIDAS_FORMAS_PAGAMENTO" };

        private static Tabelas TabelasDa(OrigemPagamento origem)
        {
            switch (origem)
            {
                case OrigemPagamento.Pedido:
                case OrigemPagamento.PedidosBalcao:
                case OrigemPagamento.PedidoFaturamento:
                    return Pedidos;
                case OrigemPagamento.Orcamento:
                case OrigemPagamento.OrcamentoVenda:
                    return Orcamentos;
                case OrigemPagamento.OrdemServico:
                    return OrdensServico;
                case OrigemPagamento.Faturamento:
                case OrigemPagamento.NotaFiscal:
                    return Notas;
                case OrigemPagamento.OutrasNotas:
                    return OutrasNotas;
                default:
                    throw new NotSupportedException($"Pagamentos da origem {origem} não são gerados por este serviço.");
            }
        }

        private readonly OrigemPagamento _origem;
        private readonly TipoPagamento _tipo;
        private readonly int _codigoLancamento;
        private readonly Tabelas _tabelas;
        private LancamentoPagamento _lancamento;

        public PagamentoLancamentoServico(OrigemPagamento origem, TipoPagamento tipo, int codigoLancamento)
        {
            _origem = origem;
            _tipo = tipo;
            _codigoLancamento = codigoLancamento;
            _tabelas = TabelasDa(origem);
        }

        /// <summary>The callers that hold a repository (the login's ADODB one) hand it in; the rows are
        /// read and written through the data context on the program's connection entry.</summary>
        public PagamentoLancamentoServico(IRepositorioBase repositorio, OrigemPagamento origem, TipoPagamento tipo, int codigoLancamento)
            : this(origem, tipo, codigoLancamento)
        {
        }

        /// <summary>The document's header (read once).</summary>
        public LancamentoPagamento Lancamento => _lancamento ?? (_lancamento = LerLancamento());

        private LancamentoPagamento LerLancamento()
        {
            using (var contexto = new BancoContexto())
            {
                var lancamento = contexto.Query<LancamentoPagamento>(
                    $"SELECT {_tabelas.Chave} AS Codigo, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, CD_ENTIDADE AS CodigoEntidade, " +
                    $"CD_FORMA_PAGAMENTO AS CodigoFormaPagamento, CD_CARTEIRA AS CodigoCarteira, VL_TOTAL AS ValorTotal, DT_EMISSAO AS DataEmissao " +
                    $"FROM {_tabelas.Cabecalho} WHERE {_tabelas.Chave} = @codigo",
                    new DataParameter("codigo", _codigoLancamento)).FirstOrDefault();
                if (lancamento == null)
                    throw new InvalidOperationException($"Lançamento {_codigoLancamento} não encontrado ({_tabelas.Cabecalho}).");
                lancamento.Origem = _origem;
                return lancamento;
            }
        }

        /// <summary>The document's payments, with their terms' descriptions, in the order they were made.</summary>
        public List<Pagamento> RetornarTodosPagamentos()
        {
            using (var contexto = new BancoContexto())
                return LerPagamentos(contexto, _tabelas, _codigoLancamento);
        }

        private static List<Pagamento> LerPagamentos(BancoContexto contexto, Tabelas tabelas, int codigoLancamento)
        {
            return contexto.Query<Pagamento>(
                "SELECT P.CD_PAGAMENTO AS Codigo, P.CD_LANCAMENTO AS CodigoLancamento, P.CD_FORMA_PAGAMENTO AS CodigoFormaPagamento, " +
                "P.CD_CARTEIRA AS CodigoCarteira, P.VL_VALOR AS Valor, F.DS_FORMA_PAGAMENTO AS DescricaoFormaPagamento " +
                $"FROM {tabelas.Pagamentos} P LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO F ON F.CD_FORMA_PAGAMENTO = P.CD_FORMA_PAGAMENTO " +
                "WHERE P.CD_LANCAMENTO = @codigo ORDER BY P.CD_PAGAMENTO",
                new DataParameter("codigo", codigoLancamento)).ToList();
        }

        /// <summary>The sum of the document's payments.</summary>
        public decimal CalcularValorPagamentos()
        {
            return RetornarTodosPagamentos().Sum(p => p.Valor);
        }

        /// <summary>What the payments (plus the value about to be added) leave of the document's total.</summary>
        public decimal CalcularValorRestante(decimal valorAdicional)
        {
            return Lancamento.ValorTotal - CalcularValorPagamentos() - valorAdicional;
        }

        /// <summary>
        /// The terms of the payments other than the header's, joined by " / " (the screens show them
        /// after the header's term); empty when the header's term pays it all.
        /// </summary>
        public string ObterDescricoesTodosPagamentos()
        {
            var formaCabecalho = Lancamento.CodigoFormaPagamento;
            return string.Join(" / ", RetornarTodosPagamentos()
                .Where(p => p.CodigoFormaPagamento != formaCabecalho)
                .Select(p => (p.DescricaoFormaPagamento ?? p.CodigoFormaPagamento.ToString()).Trim())
                .Distinct());
        }

        /// <summary>Removes the document's payments and their instalments.</summary>
        public void ExcluirTodosPagamentos()
        {
            using (var contexto = new BancoContexto())
            using (var transacao = contexto.BeginTransaction())
            {
                var codigo = new DataParameter("codigo", _codigoLancamento);
                contexto.Execute($"DELETE FROM {_tabelas.Parcelas} WHERE {_tabelas.Chave} = @codigo", codigo);
                contexto.Execute($"DELETE FROM {_tabelas.Pagamentos} WHERE CD_LANCAMENTO = @codigo", codigo);
                transacao.Commit();
            }
        }

        /// <summary>Removes one payment with its instalments; without a code, all the document's.</summary>
        public void ExcluirPagamento(int? codigoPagamento = null)
        {
            if (codigoPagamento == null)
            {
                ExcluirTodosPagamentos();
                return;
            }

            using (var contexto = new BancoContexto())
            using (var transacao = contexto.BeginTransaction())
            {
                var codigo = new DataParameter("codigo", _codigoLancamento);
                var pagamento = new DataParameter("pagamento", codigoPagamento.Value);
                contexto.Execute($"DELETE FROM {_tabelas.Parcelas} WHERE {_tabelas.Chave} = @codigo AND CD_PAGAMENTO = @pagamento", codigo, pagamento);
                contexto.Execute($"DELETE FROM {_tabelas.Pagamentos} WHERE CD_LANCAMENTO = @codigo AND CD_PAGAMENTO = @pagamento", codigo, pagamento);
                transacao.Commit();
            }
        }

        /// <summary>Adds a payment to the document; returns it with its new code.</summary>
        public Pagamento AdicionarNovoPagamento(Pagamento pagamento)
        {
            using (var contexto = new BancoContexto())
            {
                pagamento.CodigoLancamento = _codigoLancamento;
                pagamento.Codigo = InserirPagamento(contexto, _tabelas, pagamento);
                return pagamento;
            }
        }

        /// <summary>Adds an instalment to the document (to its latest payment when it names none).</summary>
        public void AdicionarParcela(int codigoLancamento, PagamentoParcela parcela)
        {
            using (var contexto = new BancoContexto())
            {
                parcela.CodigoLancamento = codigoLancamento;
                if (parcela.CodigoPagamento == null)
                    parcela.CodigoPagamento = LerPagamentos(contexto, _tabelas, codigoLancamento).LastOrDefault()?.Codigo;
                InserirParcela(contexto, _tabelas, parcela);
            }
        }

        /// <summary>
        /// Replaces the document's payments by one on the header's term and wallet, worth the given value
        /// or, without one, the document's total (in cents).
        /// </summary>
        public Pagamento GerarPagamento(decimal? valor = null)
        {
            var lancamento = Lancamento;
            ExcluirTodosPagamentos();
            if (lancamento.CodigoFormaPagamento == 0)
                return null;

            var agora = DateTime.Now;
            return AdicionarNovoPagamento(new Pagamento
            {
                CodigoFormaPagamento = lancamento.CodigoFormaPagamento,
                CodigoCarteira = lancamento.CodigoCarteira,
                Valor = valor ?? Math.Round(lancamento.ValorTotal, 2, MidpointRounding.AwayFromZero),
                DataCadastro = agora,
                DataAtualizacao = agora,
                UtilizouFormaPagamentoCabecalho = true
            });
        }

        /// <summary>
        /// Generates the document's payment on the header's term and its instalments. While invoicing
        /// (faturando), payments the document already holds (copied from the order or quotation) are
        /// kept and only their instalments are generated again.
        /// </summary>
        public void GerarPagamentoAutomaticamente(bool faturando = false, decimal? valor = null)
        {
            if (!(faturando && RetornarTodosPagamentos().Any()))
                GerarPagamento(valor);
            GerarParcelasAutomaticamente();
        }

        /// <summary>
        /// Generates again the instalments of each of the document's payments from its term's day
        /// offsets; throws ValorMinimoPermitidoParcelaExcecao (after writing them) when an instalment
        /// is below its term's minimum.
        /// </summary>
        public void GerarParcelasAutomaticamente()
        {
            var lancamento = Lancamento;
            var dataBase = (lancamento.DataEmissao ?? DateTime.Today).Date;
            decimal? minimoViolado = null;

            using (var contexto = new BancoContexto())
            {
                var pagamentos = LerPagamentos(contexto, _tabelas, _codigoLancamento);
                using (var transacao = contexto.BeginTransaction())
                {
                    contexto.Execute($"DELETE FROM {_tabelas.Parcelas} WHERE {_tabelas.Chave} = @codigo", new DataParameter("codigo", _codigoLancamento));

                    var numero = 1;
                    foreach (var pagamento in pagamentos)
                    {
                        var forma = LerForma(contexto, pagamento.CodigoFormaPagamento);
                        var dias = contexto.Query<int>(
                            "SELECT NR_DIAS FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = @forma ORDER BY CD_ITEM",
                            new DataParameter("forma", pagamento.CodigoFormaPagamento)).ToList();
                        if (dias.Count == 0)
                            dias.Add(0);

                        var valores = CalcularValoresParcelas(pagamento.Valor, dias.Count, forma.GerarDiferencaPrimeiraParcela);
                        var agora = DateTime.Now;
                        for (var i = 0; i < dias.Count; i++)
                        {
                            InserirParcela(contexto, _tabelas, new PagamentoParcela
                            {
                                CodigoLancamento = _codigoLancamento,
                                CodigoPagamento = pagamento.Codigo,
                                CodigoCarteira = pagamento.CodigoCarteira,
                                NumeroParcela = numero++,
                                DataVencimento = dataBase.AddDays(dias[i]),
                                Valor = valores[i],
                                DataCadastro = agora,
                                DataAtualizacao = agora
                            });

                            if (forma.ValorMinimoParcela > 0 && valores[i] < forma.ValorMinimoParcela)
                                minimoViolado = forma.ValorMinimoParcela;
                        }
                    }

                    transacao.Commit();
                }
            }

            if (minimoViolado != null)
                throw new ValorMinimoPermitidoParcelaExcecao($"O valor mínimo de uma parcela é : {minimoViolado.Value:#,##0.00}");
        }

        /// <summary>
        /// After the document's total changed: the last payment takes what the others leave of the
        /// total (the only one takes it all) and the instalments are generated again.
        /// </summary>
        public void RecalcularPagamentos()
        {
            var pagamentos = RetornarTodosPagamentos();
            if (pagamentos.Count == 0)
                return;

            var ultimo = pagamentos.Last();
            var valor = Lancamento.ValorTotal - pagamentos.Take(pagamentos.Count - 1).Sum(p => p.Valor);
            using (var contexto = new BancoContexto())
                contexto.Execute($"UPDATE {_tabelas.Pagamentos} SET VL_VALOR = @valor, DT_ATUALIZACAO = @agora WHERE CD_PAGAMENTO = @pagamento",
                    new DataParameter("valor", valor), new DataParameter("agora", DateTime.Now), new DataParameter("pagamento", ultimo.Codigo));
            GerarParcelasAutomaticamente();
        }

        /// <summary>
        /// Copies this document's payments and instalments to another document (the note generated from
        /// an order, a copied record); the destination's own payments are replaced unless kept.
        /// </summary>
        public void CopiarPagamentos(OrigemPagamento origemDestino, int codigoDestino, bool manterPagamentosDestino)
        {
            var destino = TabelasDa(origemDestino);
            using (var contexto = new BancoContexto())
            {
                var pagamentos = LerPagamentos(contexto, _tabelas, _codigoLancamento);
                var parcelas = contexto.Query<PagamentoParcela>(
                    "SELECT CD_PAGAMENTO AS CodigoPagamento, CD_CARTEIRA AS CodigoCarteira, NR_PARCELA AS NumeroParcela, DT_VENCIMENTO AS DataVencimento, VL_PARCELA AS Valor " +
                    $"FROM {_tabelas.Parcelas} WHERE {_tabelas.Chave} = @codigo ORDER BY NR_PARCELA",
                    new DataParameter("codigo", _codigoLancamento)).ToList();

                using (var transacao = contexto.BeginTransaction())
                {
                    var codigoDestinoParametro = new DataParameter("codigo", codigoDestino);
                    var numero = 0;
                    if (manterPagamentosDestino)
                        numero = contexto.Query<int?>($"SELECT MAX(NR_PARCELA) FROM {destino.Parcelas} WHERE {destino.Chave} = @codigo", codigoDestinoParametro).FirstOrDefault() ?? 0;
                    else
                    {
                        contexto.Execute($"DELETE FROM {destino.Parcelas} WHERE {destino.Chave} = @codigo", codigoDestinoParametro);
                        contexto.Execute($"DELETE FROM {destino.Pagamentos} WHERE CD_LANCAMENTO = @codigo", codigoDestinoParametro);
                    }

                    var agora = DateTime.Now;
                    var parcelasPorPagamento = parcelas.ToLookup(p => p.CodigoPagamento);
                    foreach (var pagamento in pagamentos)
                    {
                        var parcelasPagamento = parcelasPorPagamento[pagamento.Codigo];
                        pagamento.CodigoLancamento = codigoDestino;
                        pagamento.DataCadastro = agora;
                        pagamento.DataAtualizacao = agora;
                        var codigoNovo = InserirPagamento(contexto, destino, pagamento);

                        foreach (var parcela in parcelasPagamento)
                        {
                            parcela.CodigoLancamento = codigoDestino;
                            parcela.CodigoPagamento = codigoNovo;
                            parcela.NumeroParcela += numero;
                            parcela.DataCadastro = agora;
                            parcela.DataAtualizacao = agora;
                            InserirParcela(contexto, destino, parcela);
                        }
                    }

                    transacao.Commit();
                }
            }
        }

        /// <summary>
        /// The instalments' values, as 026's own instalment generation splits a value: each instalment
        /// is the value divided evenly and cut to cents; what the cut leaves (rounded to cents) goes to
        /// the first instalment when the term says so, else to the last.
        /// </summary>
        public static decimal[] CalcularValoresParcelas(decimal valor, int quantidade, bool diferencaPrimeiraParcela)
        {
            var parcela = decimal.Truncate(valor / quantidade * 100m) / 100m;
            var resto = Math.Round(valor - parcela * quantidade, 2, MidpointRounding.AwayFromZero);
            var valores = Enumerable.Repeat(parcela, quantidade).ToArray();
            valores[diferencaPrimeiraParcela ? 0 : quantidade - 1] += resto;
            return valores;
        }

        private sealed class FormaParcelas
        {
            public decimal ValorMinimoParcela { get; set; }
            public bool GerarDiferencaPrimeiraParcela { get; set; }
            public TipoPagamentoForma TipoPagamento { get; set; }
        }

        private static FormaParcelas LerForma(BancoContexto contexto, int codigoFormaPagamento)
        {
            return contexto.Query<FormaParcelas>(
                "SELECT COALESCE(VL_MINIMO_PARCELA, 0) AS ValorMinimoParcela, COALESCE(X_GERAR_DIFERENCA_PRIMEIRA_PARCELA, @nao) AS GerarDiferencaPrimeiraParcela, " +
                "CD_TIPO_PAGAMENTO AS TipoPagamento FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = @forma",
                new DataParameter("nao", false), new DataParameter("forma", codigoFormaPagamento)).FirstOrDefault() ?? new FormaParcelas();
        }

        private int InserirPagamento(BancoContexto contexto, Tabelas tabelas, Pagamento pagamento)
        {
            var sql = $"INSERT INTO {tabelas.Pagamentos} (CD_LANCAMENTO, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_USUARIO, CD_USUARIOAT, VL_VALOR, VL_VALOR_MOEDA, DT_CADASTRO, DT_ATUALIZACAO, NR_TIPO_PAGAMENTO) " +
                      "VALUES (@lancamento, @forma, @carteira, @usuario, @usuarioAt, @valor, @valorMoeda, @cadastro, @atualizacao, @tipo)";
            sql += contexto.DataProvider.Name.StartsWith(ProviderName.PostgreSQL, StringComparison.OrdinalIgnoreCase)
                ? " RETURNING CD_PAGAMENTO"
                : "; SELECT CAST(SCOPE_IDENTITY() AS INT)";
            return contexto.Execute<int>(sql,
                new DataParameter("lancamento", pagamento.CodigoLancamento),
                new DataParameter("forma", pagamento.CodigoFormaPagamento),
                new DataParameter("carteira", pagamento.CodigoCarteira, DataType.Int32),
                new DataParameter("usuario", Usuario(pagamento.CodigoUsuario), DataType.Int32),
                new DataParameter("usuarioAt", Usuario(pagamento.CodigoUsuarioAtualizou), DataType.Int32),
                new DataParameter("valor", pagamento.Valor),
                new DataParameter("valorMoeda", pagamento.ValorMoeda),
                new DataParameter("cadastro", pagamento.DataCadastro == default ? DateTime.Now : pagamento.DataCadastro),
                new DataParameter("atualizacao", pagamento.DataAtualizacao == default ? DateTime.Now : pagamento.DataAtualizacao),
                new DataParameter("tipo", (int)_tipo));
        }

        private static void InserirParcela(BancoContexto contexto, Tabelas tabelas, PagamentoParcela parcela)
        {
            contexto.Execute(
                $"INSERT INTO {tabelas.Parcelas} ({tabelas.Chave}, CD_PAGAMENTO, CD_CARTEIRA, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " +
                "VALUES (@lancamento, @pagamento, @carteira, @numero, @vencimento, @valor, @usuario, @usuarioAt, @cadastro, @atualizacao)",
                new DataParameter("lancamento", parcela.CodigoLancamento),
                new DataParameter("pagamento", parcela.CodigoPagamento, DataType.Int32),
                new DataParameter("carteira", parcela.CodigoCarteira, DataType.Int32),
                new DataParameter("numero", parcela.NumeroParcela),
                new DataParameter("vencimento", parcela.DataVencimento, DataType.DateTime),
                new DataParameter("valor", parcela.Valor),
                new DataParameter("usuario", Usuario(parcela.CodigoUsuario), DataType.Int32),
                new DataParameter("usuarioAt", Usuario(parcela.CodigoUsuarioAtualizou), DataType.Int32),
                new DataParameter("cadastro", parcela.DataCadastro == default ? DateTime.Now : parcela.DataCadastro, DataType.DateTime),
                new DataParameter("atualizacao", parcela.DataAtualizacao == default ? DateTime.Now : parcela.DataAtualizacao, DataType.DateTime));
        }

        private static int? Usuario(int codigo) => codigo == 0 ? (int?)null : codigo;
    }
}
