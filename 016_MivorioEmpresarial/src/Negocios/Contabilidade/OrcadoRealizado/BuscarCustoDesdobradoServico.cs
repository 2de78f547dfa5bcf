using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Negocios.Contabilidade.Dtos;
using Mivorio.Empresarial.Negocios.Contabilidade.Enum;

namespace Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado
{
    /// <summary>
    /// Split costs (TBL_CUSTOS_DESDOBRADOS) of the budgeted-versus-actual screens: what a cost center used in a
    /// period, as costs or as revenue, and the share left to split of a document.
    /// </summary>
    public class BuscarCustoDesdobradoServico
    {
        /// <summary>The origins whose split lines are revenue (sales and receivables); the others are costs.</summary>
        private static readonly int[] OrigensReceita =
        {
            (int)OrigemCustosDesdobramentosEnum.NotasFiscais, (int)OrigemCustosDesdobramentosEnum.NotasFiscaisServico,
            (int)OrigemCustosDesdobramentosEnum.NotaFiscalRapida, (int)OrigemCustosDesdobramentosEnum.ContaAReceber,
            (int)OrigemCustosDesdobramentosEnum.BaixaTitulosAReceber, (int)OrigemCustosDesdobramentosEnum.TituloReceberParcela,
        };

        private readonly BancoContextoBase _contexto;
        private readonly int _codigoUsuario;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;

        public BuscarCustoDesdobradoServico(BancoContextoBase contexto, int codigoUsuario, int codigoFilial, int codigoEmpresa)
        {
            _contexto = contexto;
            _codigoUsuario = codigoUsuario;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>The cost lines of the cost center dated in the period; null when there are none.</summary>
        public DadosCustosDesdobrados BuscarCustosDesdobrados(int codigoCentroCusto, DateTime dataInicio, DateTime dataFim)
        {
            return Buscar(codigoCentroCusto, dataInicio, dataFim, false);
        }

        /// <summary>The revenue lines of the cost center dated in the period; null when there are none.</summary>
        public DadosCustosDesdobrados BuscarCustosDesdobradosReceita(int codigoCentroCusto, DateTime dataInicio, DateTime dataFim)
        {
            return Buscar(codigoCentroCusto, dataInicio, dataFim, true);
        }

        /// <summary>
        /// What is left of the document's split: 100% less the percentages of its lines (of the same origin,
        /// instalment and item), and that share of the total.
        /// </summary>
        public ObterValoresSugeridosDesdobramentoCustoRetornoDto ObterValoresSugeridos(ObterValoresSugeridosDesdobramentoCustoEnvioDto envio)
        {
            var usado = _contexto.Consultar<decimal?>(
                "SELECT SUM(NR_PERCENTUAL) FROM TBL_CUSTOS_DESDOBRADOS WHERE CD_LANCAMENTO = @lancamento AND CD_ORIGEM = @origem " +
                "AND ISNULL(NR_PARCELA, 0) = @parcela AND ISNULL(CD_ITEM_PARCELA, 0) = @itemParcela AND ISNULL(CD_ITEM_NF, 0) = @itemNota",
                new DataParameter("lancamento", envio.CodigoLancamento), new DataParameter("origem", (int)envio.Origem),
                new DataParameter("parcela", envio.NumeroParcela), new DataParameter("itemParcela", envio.CodigoItemParcela),
                new DataParameter("itemNota", envio.CodigoItemNotaFiscal)).FirstOrDefault() ?? 0m;
            var percentual = Math.Max(0m, 100m - usado);
            return new ObterValoresSugeridosDesdobramentoCustoRetornoDto
            {
                PercentualSugerido = percentual,
                ValorCustoSugerido = Math.Round(envio.ValorTotalDesdobramento * percentual / 100m, 2),
            };
        }

        private DadosCustosDesdobrados Buscar(int codigoCentroCusto, DateTime dataInicio, DateTime dataFim, bool receita)
        {
            var linhas = _contexto.Consultar<CustosDesdobrados>(
                "SELECT CD_LANCAMENTO AS Codigo, CD_CENTRO_CUSTO AS CodigoCentroCusto, CD_ORIGEM AS CodigoOrigem, ISNULL(NR_PARCELA, 0) AS NumeroParcela, " +
                "NR_PERCENTUAL AS NumeroPercentual, VL_CUSTO AS ValorCusto, CD_CONTA_GERENCIAL AS CodigoContaGerencial FROM TBL_CUSTOS_DESDOBRADOS " +
                $"WHERE CD_CENTRO_CUSTO = @centro AND CD_EMPRESA = @empresa AND DT_LANCAMENTO BETWEEN @inicio AND @fim AND CD_ORIGEM {(receita ? "IN" : "NOT IN")} ({string.Join(", ", OrigensReceita)})",
                new DataParameter("centro", codigoCentroCusto), new DataParameter("empresa", _codigoEmpresa),
                new DataParameter("inicio", dataInicio.Date), new DataParameter("fim", dataFim.Date.AddDays(1).AddTicks(-1)));
            return linhas.Count == 0 ? null : new DadosCustosDesdobrados { CustosDesdobrados = linhas };
        }
    }

    /// <summary>The split lines a cost center used in a period.</summary>
    public class DadosCustosDesdobrados
    {
        public List<CustosDesdobrados> CustosDesdobrados { get; set; } = new List<CustosDesdobrados>();
    }
}
