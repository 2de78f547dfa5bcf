/*
 * Builds the CFOP tax summary of one CT-e. Buscar joins the CT-e selected by codigo to its series
 * through CodigoSerieNF, and Criar turns each pair into an ImpostoCfop. The rows are then grouped
 * in memory by CFOP description and ICMS rate. PopularImpostoCfop collapses each group into one
 * row. The result therefore has one entry per distinct CFOP and rate combination.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Cte
{
    public class BuscarImpostosCfopServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosCfopServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Natureza keeps only the digits of the CFOP description, so "5.353" gives 5353. A
        /// description without digits makes int.Parse fail. Series whose species is CT or CTE, in
        /// any case, are taxed as ICMS and all others as ISS. Exempt and other amounts start at
        /// zero.
        /// </summary>
        private ImpostoCfop Criar(CTETransportesConhecimentoFrete cteLancamento, SerieNota serie)
        {
            return new ImpostoCfop
            {
                Natureza = int.Parse(new Regex("[^0-9]").Replace(cteLancamento.DescricaoCfop, "")),
                TipoImposto = serie.Especie.ToUpper() == "CT" || serie.Especie.ToUpper() == "CTE" ? TipoImposto.Icms : TipoImposto.Iss,
                ValorContabilImposto = cteLancamento.ValorTotal,
                BaseCalculoImposto = cteLancamento.ValorBaseIcms,
                AliquotaImposto = cteLancamento.AliquotaICMS,
                ValorImposto = cteLancamento.ValorIcms,
                IsentasImposto = 0.00m,
                OutrasImposto = 0.00m,
                DescricaoCfop = cteLancamento.DescricaoCfop,
                AliquotaIcms = cteLancamento.AliquotaICMS
            };
        }

        /// <summary>
        /// Sums the accounting value, base, tax, exempt and other amounts across the group. The
        /// type, nature, rate and description come from the first row, which the grouping keys make
        /// common to the group anyway. GroupBy never yields an empty group, so FirstOrDefault
        /// always finds a row.
        /// </summary>
        private ImpostoCfop PopularImpostoCfop(List<ImpostoCfop> imposto)
        {
            return new ImpostoCfop
            {
                Natureza = imposto.FirstOrDefault().Natureza,
                TipoImposto = imposto.FirstOrDefault().TipoImposto,
                ValorContabilImposto = imposto.Sum(y => y.ValorContabilImposto),
                BaseCalculoImposto = imposto.Sum(y => y.BaseCalculoImposto),
                AliquotaImposto = imposto.FirstOrDefault().AliquotaImposto,
                ValorImposto = imposto.Sum(y => y.ValorImposto),
                IsentasImposto = imposto.Sum(y => y.IsentasImposto),
                OutrasImposto = imposto.Sum(y => y.OutrasImposto),
                DescricaoCfop = imposto.FirstOrDefault().DescricaoCfop,
                AliquotaIcms = imposto.FirstOrDefault().AliquotaIcms,
            };
        }

        public List<ImpostoCfop> Buscar(int codigo)
        {
            var lancamentos = _contexto.CTETransporteConhecimentoFrete.SelectMany(cteLancamentos => _contexto.Series.Where(x => x.Codigo == cteLancamentos.CodigoSerieNF), (cteLancamentos, serie) => new { cteLancamentos, serie })
                .Where(h => h.cteLancamentos.Codigo == codigo)
                .Select(h => Criar(h.cteLancamentos, h.serie))
                .ToList();

            // Rows with the same CFOP description and ICMS rate merge into one. For example, two
            // 12% rows with tax 10 and 5 become a single row with tax 15.
            return lancamentos
                .GroupBy(x => new { x.DescricaoCfop, x.AliquotaIcms })
                .Select(x => PopularImpostoCfop(x.ToList()))
                .ToList();
        }
    }
}
