/*
 * Gathers the withheld-tax rows of one purchase invoice and merges them into a single
 * ImpostoRetidoEntrada. Buscar runs one query joining the invoice, its items, each item's
 * withheld-tax row, the item's material nature and the optional payment form. Criar turns each
 * joined row into a per-item record, deriving the CFOP code, the payment dates and the
 * PIS/COFINS/CSLL total. PopularImpostoRetido then folds those records into one: amounts are
 * summed, and codes, rates and dates take their greatest value. Buscar calls PopularImpostoRetido
 * only when at least one record exists.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    public class BuscarImpostosRetidosServico
    {
        /// <summary>
        /// Database context used by every query in Buscar.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosRetidosServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Maps one joined row to a per-item record. CodigoCFOP keeps only the digits of the item's
        /// CFOP text and appends the nature's accounting extension, using the cash-sale extension
        /// only when the payment type is Vista. For example, "1.556" with extension "01" gives
        /// "155601", then 155601. int.Parse throws if the joined text is empty or too large for an
        /// int. The IRRF date and the PIS/COFINS/CSLL payment date are set only when a matching
        /// amount is non-zero. They use the emission date, or the current time when that is null.
        /// When the stored combined total is zero it is rebuilt from the three values, so 10 + 15 +
        /// 5 gives 30.
        /// </summary>
        private ImpostoRetidoEntrada Criar(NotaCompra nota, NotaCompraItensRetido retido, NaturezaMaterial natureza, NotaCompraItens item, FormaPagamento formaPagamento)
        {
            return new ImpostoRetidoEntrada
            {
                CodigoImpostoCofins = retido.CodigoImpostoRetidoCofins,
                VariacaoImpostoCofins = retido.ValorVariacaoCofins,
                CodigoImpostoCsll = retido.CodigoImpostoRetidoCSLL,
                VariacaoImpostoCsll = retido.ValorVariacaoCSLL,
                CodigoImpostoIrrfIrpj = retido.CodigoImpostoRetidoIRRF,
                VariacaoImpostoIrrfIrpj = retido.ValorVariacaoIRRF,
                ValorBaseCalculoIrrfIrpj = retido.ValorBaseCalculoIrrf,
                AliquotaIrrfIrpj = retido.AliquotaIrrf,
                ValorIrrfIrpj = retido.ValorIrrf,
                DataIrrfIrpj = retido.ValorIrrf != 0 ? nota.DataEmissao ?? DateTime.Now : (DateTime?)null,
                CodigoImpostoPis = retido.CodigoImpostoRetidoPIS,
                VariacaoImpostoPis = retido.ValorVariacaoPIS,
                CodigoCFOP = int.Parse(new Regex("[^0-9]").Replace(item.DescricaoCfop, "") + (formaPagamento.TipoPagamento != TipoPagamento.Vista ? natureza.DescricaoExtensaoContabil : natureza.DescricaoExtensaoContabilVista)),
                ValorBaseCalculoInss = retido.ValorBaseCalculoInss,
                AliquotaInss = retido.AliquotaInss,
                ValorInss = retido.ValorInss,
                ValorBaseCalculoIssqn = retido.ValorBaseCalculoIssQn,
                AliquotaIssqn = retido.AliquotaIssQn,
                ValorIssqn = retido.ValorIssQn,
                ValorTotalPisCofinsCsll = retido.ValorTotalPisCofinsCssl == 0 ? retido.ValorCsll + retido.ValorPis + retido.ValorCofins : retido.ValorTotalPisCofinsCssl,
                TipoRetencaoPisCofinsCsll = retido.NumeroFinalidadeRetencao,
                ValorBaseCalculoPis = retido.ValorBaseCalculoPis,
                AliquotaPis = retido.AliquotaPis,
                ValorPis = retido.ValorPis,
                ValorBaseCalculoCofins = retido.ValorBaseCalculoCofins,
                AliquotaCofins = retido.AliquotaCofins,
                ValorCofins = retido.ValorCofins,
                ValorBaseCalculoCsll = retido.ValorBaseCalculoCsll,
                AliquotaCsll = retido.AliquotaCsll,
                ValorCsll = retido.ValorCsll,
                DataPagamentoPisCofinsCsll = retido.ValorPis != 0 || retido.ValorCofins != 0 || retido.ValorCsll != 0 ? nota.DataEmissao ?? DateTime.Now : (DateTime?)null,
            };
        }

        /// <summary>
        /// Merges per-item records. Bases and amounts are summed; codes, variations, rates and
        /// dates take the maximum, each picked on its own by OrderBy plus LastOrDefault. A merged
        /// code and its variation may therefore come from different items. With rates 1.5 and 4.65
        /// and INSS amounts 15 and 46.5, the result has rate 4.65 and amount 61.5. Null dates sort
        /// first, so the latest non-null date wins. The list must not be empty, because
        /// LastOrDefault would return null and the member access would throw.
        /// </summary>
        private ImpostoRetidoEntrada PopularImpostoRetido(List<ImpostoRetidoEntrada> imposto)
        {
            return new ImpostoRetidoEntrada
            {
                CodigoCFOP = imposto.OrderBy(x => x.CodigoCFOP).LastOrDefault().CodigoCFOP,
                ValorBaseCalculoInss = imposto.Sum(y => y.ValorBaseCalculoInss),
                AliquotaInss = imposto.OrderBy(x => x.AliquotaInss).LastOrDefault().AliquotaInss,
                ValorInss = imposto.Sum(y => y.ValorInss),
                ValorBaseCalculoIssqn = imposto.Sum(y => y.ValorBaseCalculoIssqn),
                AliquotaIssqn = imposto.OrderBy(x => x.AliquotaIssqn).LastOrDefault().AliquotaIssqn,
                ValorIssqn = imposto.Sum(y => y.ValorIssqn),
                ValorBaseCalculoIrrfIrpj = imposto.Sum(y => y.ValorBaseCalculoIrrfIrpj),
                AliquotaIrrfIrpj = imposto.OrderBy(x => x.AliquotaIrrfIrpj).LastOrDefault().AliquotaIrrfIrpj,
                ValorIrrfIrpj = imposto.Sum(y => y.ValorIrrfIrpj),
                CodigoImpostoIrrfIrpj = imposto.OrderBy(x => x.CodigoImpostoIrrfIrpj).LastOrDefault().CodigoImpostoIrrfIrpj,
                VariacaoImpostoIrrfIrpj = imposto.OrderBy(x => x.VariacaoImpostoIrrfIrpj).LastOrDefault().VariacaoImpostoIrrfIrpj,
                DataIrrfIrpj = imposto.OrderBy(x => x.DataIrrfIrpj).LastOrDefault().DataIrrfIrpj,
                ValorTotalPisCofinsCsll = imposto.Sum(y => y.ValorTotalPisCofinsCsll),
                TipoRetencaoPisCofinsCsll = imposto.OrderBy(x => x.TipoRetencaoPisCofinsCsll).LastOrDefault().TipoRetencaoPisCofinsCsll,
                ValorBaseCalculoPis = imposto.Sum(y => y.ValorBaseCalculoPis),
                AliquotaPis = imposto.OrderBy(x => x.AliquotaPis).LastOrDefault().AliquotaPis,
                ValorPis = imposto.Sum(y => y.ValorPis),
                ValorBaseCalculoCofins = imposto.Sum(y => y.ValorBaseCalculoCofins),
                AliquotaCofins = imposto.OrderBy(x => x.AliquotaCofins).LastOrDefault().AliquotaCofins,
                ValorCofins = imposto.Sum(y => y.ValorCofins),
                ValorBaseCalculoCsll = imposto.Sum(y => y.ValorBaseCalculoCsll),
                AliquotaCsll = imposto.OrderBy(x => x.AliquotaCsll).LastOrDefault().AliquotaCsll,
                ValorCsll = imposto.Sum(y => y.ValorCsll),
                DataPagamentoPisCofinsCsll = imposto.OrderBy(x => x.DataPagamentoPisCofinsCsll).LastOrDefault().DataPagamentoPisCofinsCsll,
                CodigoImpostoCofins = imposto.OrderBy(x => x.CodigoImpostoCofins).LastOrDefault().CodigoImpostoCofins,
                VariacaoImpostoCofins = imposto.OrderBy(x => x.VariacaoImpostoCofins).LastOrDefault().VariacaoImpostoCofins,
                CodigoImpostoCsll = imposto.OrderBy(x => x.CodigoImpostoCsll).LastOrDefault().CodigoImpostoCsll,
                VariacaoImpostoCsll = imposto.OrderBy(x => x.VariacaoImpostoCsll).LastOrDefault().VariacaoImpostoCsll,
                CodigoImpostoPis = imposto.OrderBy(x => x.CodigoImpostoPis).LastOrDefault().CodigoImpostoPis,
                VariacaoImpostoPis = imposto.OrderBy(x => x.VariacaoImpostoPis).LastOrDefault().VariacaoImpostoPis,
            };
        }

        /// <summary>
        /// The taxes withheld on the invoice's items, merged into one record; empty when none was
        /// withheld.
        /// </summary>
        public List<ImpostoRetidoEntrada> Buscar(int codigo)
        {
            // Inner joins drop items that have no withheld-tax row or no matching nature. The
            // payment form is a left join, and a missing one becomes a blank FormaPagamento before
            // Criar. The query is materialized with ToList first so that Criar, with its Regex and
            // int.Parse, runs in memory rather than inside the database query.
            var retidos = (from nota in _contexto.NotasCompras
                           join item in _contexto.NotaCompraItens on nota.Codigo equals item.CodigoEntrada
                           join retido in _contexto.ObterTabela<NotaCompraItensRetido>() on new { item.CodigoEntrada, CodigoItem = item.Codigo } equals new { retido.CodigoEntrada, retido.CodigoItem }
                           join natureza in _contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                           from formaPagamento in _contexto.ObterTabela<FormaPagamento>().Where(x => x.Codigo == nota.CodigoFormaPagamento).DefaultIfEmpty()
                           where nota.Codigo == codigo
                           select new { nota, retido, natureza, item, formaPagamento })
                .ToList()
                .Select(x => Criar(x.nota, x.retido, x.natureza, x.item, x.formaPagamento ?? new FormaPagamento()))
                .ToList();

            // The Any check keeps an empty result away from PopularImpostoRetido, which needs at
            // least one record. Callers get either a one-element list or an empty one.
            return retidos.Any() ? new List<ImpostoRetidoEntrada> { PopularImpostoRetido(retidos) } : new List<ImpostoRetidoEntrada>();
        }
}
}
