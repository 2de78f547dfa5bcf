/*
 * Gathers the taxes withheld on the services of one outgoing invoice into a single record. Buscar
 * joins the invoice to each of its service rows, to its customer entity and, if present, to the
 * tax settings row matched on the company code. Each joined row goes through Criar into a
 * per-service record. PopularImpostoRetido then folds those records into one: it sums the amounts
 * and bases, keeps the highest rate of each tax and takes the dates from the first record.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.Entities.Impostos;
using Imposto = Mivorio.Empresarial.BD.Tabelas.Imposto;
using Mivorio.Empresarial.Repositorio.Faturamentos;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarImpostosRetidosServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly FaturamentoRepositorio _faturamentoRepositorio;

        /// <summary>
        /// Inicializa uma nova instância da classe BuscarImpostosRetidosServico.
        /// </summary>
        /// <param name="contexto">Contexto do banco de dados.</param>
        public BuscarImpostosRetidosServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Cria um objeto ImpostoRetidoSaida a partir dos dados de nota fiscal e serviço.
        /// </summary>
        /// <param name="nota">Nota fiscal.</param>
        /// <param name="servicos">Serviço da nota fiscal.</param>
        /// <param name="cliente">Cliente.</param>
        /// <param name="impostos">Imposto.</param>
        /// <returns>Um objeto ImpostoRetidoSaida.</returns>
        private ImpostoRetidoSaida Criar(NotaFiscal nota, NotaFiscalServico servicos, Entidade cliente, Imposto impostos)
        {
            // The PIS and COFINS rates use the company's withholding percentage when it is above
            // zero, otherwise the service's own rate; e.g. a company PIS of 0.65 gives 0.65, while
            // a company PIS of 0 falls back to a service PIS of 1.65. The ISS base and rate are
            // nullable and read with .Value, so a service row lacking either throws
            // InvalidOperationException. Only the ISS value is rounded to two decimals. Each due
            // date falls back to the current time when the invoice has no issue date.
            return new ImpostoRetidoSaida
            {
                ValorBaseCalculoInss = servicos.ValorBaseInss,
                AliquotaInss = servicos.AliquotaInss,
                ValorInss = servicos.ValorInssRetido,

                ValorBaseCalculoIssqn = servicos.ValorBaseCalculoIss.Value,
                AliquotaIssqn = servicos.AliquotaIss.Value,
                ValorIssqn = Math.Round(servicos.ValorIssRetido, 2),

                DataPrevIssqn = nota.DataEmissao ?? DateTime.Now,

                DataPrevIrrfIrpj = nota.DataEmissao ?? DateTime.Now,
                ValorBaseCalculoIrrfIrpj = servicos.ValorBaseIrrf,
                AliquotaIrrfIrpj = servicos.AliquotaIrrf,
                ValorIrrfIrpj = servicos.ValorIrrfRetido,

                ValorTotalPisCofins = servicos.ValorPisCofinsCsllRetido,
                ValorBaseCalculoPis = servicos.ValorBasePis,
                AliquotaPis = impostos.PercentualPisRetencao > 0 ? impostos.PercentualPisRetencao : servicos.AliquotaPis,
                ValorPis = servicos.ValorPisRetido,

                ValorBaseCalculoCofins = servicos.ValorBaseCofins,
                AliquotaCofins = impostos.PercentualCofinsRetencao > 0 ? impostos.PercentualCofinsRetencao : servicos.AliquotaCofins,
                ValorCofins = servicos.ValorCofinsRetido,

                ValorBaseCalculoCsll = servicos.ValorBaseCsll,
                AliquotaCsll = servicos.AliquotaCsll,
                ValorCsll = servicos.ValorCsllRetido,

                DataPrevPisCofinsCsll = nota.DataEmissao ?? DateTime.Now
            };
        }

        /// <summary>
        /// Popula um objeto ImpostoRetidoSaida para os impostos retidos pelo cliente.
        /// </summary>
        /// <param name="imposto">Lista de objetos ImpostoRetidoSaida.</param>
        /// <returns>Um objeto ImpostoRetidoSaida populado com os impostos retidos pelo cliente.</returns>
        private ImpostoRetidoSaida PopularImpostoRetido(List<ImpostoRetidoSaida> imposto)
        {
            // Expects a non-empty list, because the dates come from FirstOrDefault and the rates
            // from LastOrDefault, and both results are dereferenced at once. Sorting each rate
            // ascending and taking the last yields its maximum; e.g. two services with ISS rates 2
            // and 5 give 5, while their ISS values of 10 and 25 sum to 35. The dates are those of
            // the first record, and those in turn come from the invoice's issue date.
            return new ImpostoRetidoSaida
            {
                ValorBaseCalculoInss = imposto.Sum(y => y.ValorBaseCalculoInss),
                AliquotaInss = imposto.OrderBy(y => y.AliquotaInss).LastOrDefault().AliquotaInss,
                ValorInss = imposto.Sum(y => y.ValorInss),

                ValorBaseCalculoIssqn = imposto.Sum(y => y.ValorBaseCalculoIssqn),
                AliquotaIssqn = imposto.OrderBy(y => y.AliquotaIssqn).LastOrDefault().AliquotaIssqn,
                ValorIssqn = imposto.Sum(y => y.ValorIssqn),
                DataPrevIssqn = imposto.FirstOrDefault().DataPrevIssqn,

                DataPrevIrrfIrpj = imposto.FirstOrDefault().DataPrevIrrfIrpj,
                ValorBaseCalculoIrrfIrpj = imposto.Sum(y => y.ValorBaseCalculoIrrfIrpj),
                AliquotaIrrfIrpj = imposto.OrderBy(y => y.AliquotaIrrfIrpj).LastOrDefault().AliquotaIrrfIrpj,
                ValorIrrfIrpj = imposto.Sum(y => y.ValorIrrfIrpj),

                ValorTotalPisCofins = imposto.Sum(y => y.ValorTotalPisCofins),
                ValorBaseCalculoPis = imposto.Sum(y => y.ValorBaseCalculoPis),
                AliquotaPis = imposto.OrderBy(y => y.AliquotaPis).LastOrDefault().AliquotaPis,
                ValorPis = imposto.Sum(y => y.ValorPis),

                ValorBaseCalculoCofins = imposto.Sum(y => y.ValorBaseCalculoCofins),
                AliquotaCofins = imposto.OrderBy(y => y.AliquotaCofins).LastOrDefault().AliquotaCofins,
                ValorCofins = imposto.Sum(y => y.ValorCofins),

                ValorBaseCalculoCsll = imposto.Sum(y => y.ValorBaseCalculoCsll),
                AliquotaCsll = imposto.OrderBy(y => y.AliquotaCsll).LastOrDefault().AliquotaCsll,
                ValorCsll = imposto.Sum(y => y.ValorCsll),
                DataPrevPisCofinsCsll = imposto.FirstOrDefault().DataPrevPisCofinsCsll
            };
        }

        /// <summary>
        /// The taxes withheld on the invoice's services, merged into one record with the customer and
        /// the company's rates; empty when the invoice has no service.
        /// </summary>
        public List<ImpostoRetidoSaida> Buscar(int codigo)
        {
            // The customer and the services are inner joins, so the query returns no rows when the
            // invoice's customer entity is missing. The company tax row is a left join; when it is
            // absent a new Imposto is passed, so Criar reads its percentages without a null check.
            // ToList runs the query before the in-memory mapping.
            var retidos = (from nota in _contexto.NotasSaida
                           join servico in _contexto.NotasSaidaServico on nota.Codigo equals servico.CodigoLancamento
                           join cliente in _contexto.Entidades on nota.CodigoEntidade equals cliente.Codigo
                           from impostos in _contexto.ObterTabela<Imposto>().Where(x => x.Codigo == nota.CodigoEmpresa).DefaultIfEmpty()
                           where nota.Codigo == codigo
                           select new { nota, servico, cliente, impostos })
                .ToList()
                .Select(x => Criar(x.nota, x.servico, x.cliente, x.impostos ?? new Imposto()))
                .ToList();

            // Returns either one merged record or an empty list, which also keeps
            // PopularImpostoRetido from ever receiving an empty list.
            return retidos.Any() ? new List<ImpostoRetidoSaida> { PopularImpostoRetido(retidos) } : new List<ImpostoRetidoSaida>();
        }
}
}
