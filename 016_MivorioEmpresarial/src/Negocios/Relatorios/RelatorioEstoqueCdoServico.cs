/*
 * Works out one month's CDO stock report in three blocks: own paddy rice, third-party paddy rice
 * and processed rice. The constructor fixes the year, the month and the material and subgroup
 * filters. Calcular then runs QuantidadesPorCfop twice, once over the purchase notes and once over
 * the sales notes. Each run gives the month's quantities keyed by the CFOP's digits. Somar adds up
 * the keys that begin with given prefixes to fill each block's lines. Each block's stock is its
 * previous balance plus the inflows minus the outflows.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Relatorios;

namespace Mivorio.Empresarial.Negocios.Relatorios
{
    /// <summary>
    /// The month's figures of the CDO stock report (frmRelatorioEstoqueCdo): the quantities of the chosen materials (or of the
    /// chosen subgroups' materials; all when neither is given) on the month's purchase notes (TBL_COMPRAS_NOTAFISCAL_ENTRADA) and
    /// sales notes (TBL_NOTAS_FATURAMENTO), by the items' CFOP, from the previous month's balances the screen passes:
    /// block 1 own paddy rice (purchases 1/2.1xx, imports 3.xxx, sale returns 1/2.2xx, sent for processing 5/6.901, sales 5.1xx
    /// and 6.1xx), block 2 third-party paddy rice (deposits 1/2.905, returned deposits 5/6.906, other transfers 5/6.905 and
    /// 5/6.907), block 3 processed rice (its production is the paddy sent for processing times the grain index, in %).
    /// </summary>
    public class RelatorioEstoqueCdoServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly int _ano;
        private readonly int _mes;
        private readonly List<int> _codigosMateriais;
        private readonly List<int> _codigosSubgrupos;

        /// <summary>
        /// An empty or null list of material codes, or of subgroup codes, adds no filter for that
        /// list.
        /// </summary>
        public RelatorioEstoqueCdoServico(IRepositorioBase repositorio, int ano, int mes, List<int> codigosMateriais, List<int> codigosSubgrupos)
        {
            _repositorio = repositorio;
            _ano = ano;
            _mes = mes;
            _codigosMateriais = codigosMateriais;
            _codigosSubgrupos = codigosSubgrupos;
        }

        /// <summary>
        /// Neither query depends on the other, and each runs in its own context.
        /// </summary>
        public DadosEstoqueCdo Calcular(SaldoAnteriorCdo saldoAnterior)
        {
            // A null previous balance is replaced by a fresh SaldoAnteriorCdo, so the sums below
            // still have operands.
            saldoAnterior = saldoAnterior ?? new SaldoAnteriorCdo();
            var entradas = QuantidadesPorCfop("TBL_COMPRAS_NOTAFISCAL_ENTRADA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS");
            var saidas = QuantidadesPorCfop("TBL_NOTAS_FATURAMENTO", "TBL_NOTAS_FATURAMENTO_ITENS");

            // The prefixes match the start of the digits-only CFOP key. For example, "51" takes
            // 5101 and 5102 but not 5901, which "5901" picks up separately.
            var bloco1 = new DadosEstoqueCdoBloco1
            {
                SaldoAnterior = saldoAnterior.ValorSaldoArrozCascaProprio,
                SaldoEntradasMes = Somar(entradas, "11", "21"),
                SaldoEntradasImportados = Somar(entradas, "3"),
                SaldoDevolucoesVendas = Somar(entradas, "12", "22"),
                SaldoSaidasBeneficiado = Somar(saidas, "5901", "6901"),
                SaldoVendaCascaEstado = Somar(saidas, "51"),
                SaldoVendaCascaInterestadual = Somar(saidas, "61")
            };
            // Example: 100 previous + 50 bought + 0 imported + 5 returned − 30 sent for processing
            // − 20 sold in the state − 10 sold interstate = 95.
            bloco1.SaldoEstoque = bloco1.SaldoAnterior + bloco1.SaldoEntradasMes + bloco1.SaldoEntradasImportados + bloco1.SaldoDevolucoesVendas
                - bloco1.SaldoSaidasBeneficiado - bloco1.SaldoVendaCascaEstado - bloco1.SaldoVendaCascaInterestadual;

            var bloco2 = new DadosEstoqueCdoBloco2
            {
                SaldoAnterior = saldoAnterior.ValorSaldoArrozCascaTerceiro,
                SaldoEntradasMes = Somar(entradas, "1905", "2905"),
                SaldoDevolvido = Somar(saidas, "5906", "6906"),
                SaldoDiversosTransferencia = Somar(saidas, "5905", "6905", "5907", "6907")
            };
            // SaldoTransferidoProprio is subtracted here but is not set in the initialiser above.
            bloco2.SaldoEstoque = bloco2.SaldoAnterior + bloco2.SaldoEntradasMes - bloco2.SaldoTransferidoProprio - bloco2.SaldoDevolvido - bloco2.SaldoDiversosTransferencia;

            // Example: 1234.5 sent for processing × 62.3 / 100 = 769.0935, which Math.Round to 2
            // places (midpoint to even by default) makes 769.09.
            var bloco3 = new DadosEstoqueCdoBloco3
            {
                SaldoAnterior = saldoAnterior.ValorSaldoArrozBeneficiado,
                SaldoProducao = Math.Round(bloco1.SaldoSaidasBeneficiado * saldoAnterior.ValorIndiceGrao / 100m, 2)
            };
            bloco3.SaldoEstoque = bloco3.SaldoAnterior + bloco3.SaldoProducao + bloco3.SaldoComprasEstado + bloco3.SaldoImportacoes + bloco3.SaldoDevolucaoVenda
                - bloco3.SaldoVendasEstaduais - bloco3.SaldoVendasInterestaduais;

            // The adjusted stock adds the two paddy-rice blocks only, so the processed-rice stock
            // is not part of it.
            return new DadosEstoqueCdo
            {
                DadosBloco1 = bloco1,
                DadosBloco2 = bloco2,
                DadosBloco3 = bloco3,
                SaldoEstoqueAjustado = bloco1.SaldoEstoque + bloco2.SaldoEstoque
            };
        }

        /// <summary>
        /// Sums every entry whose key starts with any of the prefixes. An entry matching two
        /// prefixes is still counted once, and no matches give 0.
        /// </summary>
        private static decimal Somar(Dictionary<string, decimal> quantidades, params string[] prefixos)
            => quantidades.Where(q => prefixos.Any(p => q.Key.StartsWith(p, StringComparison.Ordinal))).Sum(q => q.Value);

        /// <summary>The month's quantities of the filtered materials on the notes of the table, by CFOP (its digits).</summary>
        private Dictionary<string, decimal> QuantidadesPorCfop(string tabelaNotas, string tabelaItens)
        {
            // The year and month filter on the note's issue date (DT_EMISSAO). The Lista calls
            // below add the code parameters to this same list.
            var parametros = new List<DataParameter> { new DataParameter("ano", _ano), new DataParameter("mes", _mes) };
            var filtro = "";
            if (_codigosMateriais != null && _codigosMateriais.Count > 0)
                filtro += " AND I.CD_MATERIAL IN (" + Lista("material", _codigosMateriais, parametros) + ")";
            // When both lists are given, the two IN conditions are joined by AND, so an item must
            // meet both.
            if (_codigosSubgrupos != null && _codigosSubgrupos.Count > 0)
                filtro += " AND I.CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_SUBGRUPO IN (" + Lista("subgrupo", _codigosSubgrupos, parametros) + "))";

            // The SQL sums per CFOP string as stored. Rows whose CFOPs differ only by punctuation,
            // such as "5.101" and "5101", are then merged under one digits-only key. A null CFOP
            // becomes the key "", which no prefix matches, and a null quantity counts as 0.
            using (var contexto = new BancoContexto())
                return contexto.Query<QuantidadeCfop>(
                        $"SELECT I.DS_CFOP AS Cfop, SUM(I.NR_QUANTIDADE) AS Quantidade FROM DBO.{tabelaItens} I INNER JOIN DBO.{tabelaNotas} N ON N.CD_LANCAMENTO = I.CD_LANCAMENTO " +
                        $"WHERE YEAR(N.DT_EMISSAO) = @ano AND MONTH(N.DT_EMISSAO) = @mes{filtro} GROUP BY I.DS_CFOP", parametros.ToArray())
                    .ToList()
                    .GroupBy(q => new string((q.Cfop ?? "").Where(char.IsDigit).ToArray()))
                    .ToDictionary(g => g.Key, g => g.Sum(q => q.Quantidade ?? 0m));
        }

        /// <summary>
        /// Adds one parameter per code, named nome plus its index (material0, material1, …), and
        /// returns their placeholders joined by commas for an IN list.
        /// </summary>
        private static string Lista(string nome, List<int> codigos, List<DataParameter> parametros)
        {
            var nomes = new List<string>();
            for (var i = 0; i < codigos.Count; i++)
            {
                parametros.Add(new DataParameter(nome + i, codigos[i]));
                nomes.Add("@" + nome + i);
            }
            return string.Join(", ", nomes);
        }

        /// <summary>
        /// The row shape of the grouped query. The column aliases Cfop and Quantidade map onto
        /// these properties.
        /// </summary>
        public class QuantidadeCfop
        {
            public string Cfop { get; set; }
            public decimal? Quantidade { get; set; }
        }
    }
}
