using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Negocios.Compras
{
    /// <summary>An instalment the automatic generation makes: its number, due date and value.</summary>
    public class ParcelaGerada
    {
        public int NumeroParcela { get; set; }
        public DateTime DataVencimento { get; set; }
        public decimal Valor { get; set; }
    }

    /// <summary>
    /// The instalments of an imported entry invoice's payment (TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS): one per day count of the payment term
    /// (TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS, from the entry's date; one due that day when it has none), the value split evenly with the
    /// rounding on the last.
    /// </summary>
    public class GeracaoAutomaticaParcelasServico
    {
        private readonly OrigemPagamento _origem;
        private readonly Pagamento _pagamento;
        private readonly IRepositorioBase _repositorio;

        public GeracaoAutomaticaParcelasServico(OrigemPagamento origem, Pagamento pagamento, IRepositorioBase repositorio)
        {
            _origem = origem;
            _pagamento = pagamento;
            _repositorio = repositorio;
        }

        /// <summary>The instalments of the payment's value less the amount already paid in.</summary>
        public List<ParcelaGerada> GerarParcelas(decimal valorEntrada)
        {
            using (var contexto = new BancoContexto())
            {
                var dias = contexto.Query<int>("SELECT NR_DIAS FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = @forma ORDER BY CD_ITEM",
                    new DataParameter("forma", _pagamento.CodigoFormaPagamento)).ToList();
                if (dias.Count == 0)
                    dias.Add(0);
                var data = contexto.Query<DateTime?>("SELECT DT_ENTRADA FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = @entrada",
                    new DataParameter("entrada", _pagamento.CodigoLancamento)).FirstOrDefault() ?? DateTime.Today;
                var total = _pagamento.Valor - valorEntrada;
                var valorParcela = Math.Round(total / dias.Count, 2, MidpointRounding.AwayFromZero);
                return dias.Select((d, i) => new ParcelaGerada
                {
                    NumeroParcela = i + 1,
                    DataVencimento = data.Date.AddDays(d),
                    Valor = i == dias.Count - 1 ? total - valorParcela * (dias.Count - 1) : valorParcela
                }).ToList();
            }
        }

        /// <summary>Replaces the entry invoice's instalments with these.</summary>
        public void GravarParcelas(List<ParcelaGerada> parcelas)
        {
            using (var contexto = new BancoContexto())
            {
                contexto.Execute("DELETE FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS WHERE CD_ENTRADA = @entrada", new DataParameter("entrada", _pagamento.CodigoLancamento));
                foreach (var parcela in parcelas)
                    contexto.Execute("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA, CD_USUARIO, CD_USUARIOAT, DT_ATUALIZACAO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA) " +
                        "VALUES (@entrada, @usuario, @usuario, GETDATE(), @parcela, @vencimento, @valor)",
                        new DataParameter("entrada", _pagamento.CodigoLancamento), new DataParameter("usuario", _pagamento.CodigoUsuario), new DataParameter("parcela", parcela.NumeroParcela),
                        new DataParameter("vencimento", parcela.DataVencimento), new DataParameter("valor", parcela.Valor));
            }
        }
    }
}
