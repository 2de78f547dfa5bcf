/*
 * Builds the per-CFOP tax lines of a purchase invoice from its valid items. Buscar loads the
 * supplier, the payment form and the withheld-tax rows once. It turns each item into an
 * ImpostoCfop with Criar, groups the results by CFOP text and ICMS rate, and merges each group
 * with PopularImpostoCfop. Computing an item's accounting value writes the item's shares of the
 * note's charges back onto the item, so the caller's items change as a side effect.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Empresa.Enum;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    public class BuscarImpostosCfopServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosCfopServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        // Converte um NotaCompraItens em um ImpostoCfop
        private ImpostoCfop Criar(NotaCompraItens item, Entidade entidade, NotaCompra nota, NotaCompraItensRetido retido, FormaPagamento formaPagamento, NaturezaMaterial natureza, List<NotaCompraItens> itensValidos)
        {
            // Natureza keeps only the digits of the CFOP text and appends the cash or non-cash
            // extension: "1.102" with extension "01" gives 110201, and int.Parse throws if the
            // text is empty, non-numeric or too large. For species NFS or NFSE, compared
            // upper-cased, the tax is ISS, and its base, rate and value come from the item's
            // withheld row, or 0.00 when there is none. Any other species is ICMS, with the ICMS
            // rate plus the FCP percentage and the ICMS value plus the FCP value.
            return new ImpostoCfop
            {
                // DESCRIÇÃO CAMPO 1
                ValorContabilImposto = CalcularValorContabilNotaCompra(nota, item, entidade, retido, itensValidos),
                Natureza = int.Parse(System.Text.RegularExpressions.Regex.Replace(item.DescricaoCfop, "[^0-9]", "") + (formaPagamento.TipoPagamento != TipoPagamento.Vista ? natureza.DescricaoExtensaoContabil : natureza.DescricaoExtensaoContabilVista)),
                // DESCRIÇÃO CAMPO 2
                TipoImposto = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? TipoImposto.Iss : TipoImposto.Icms,
                // DESCRIÇÃO CAMPO 3 e 5
                BaseCalculoImposto = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? (retido != null ? retido.ValorBaseCalculoIssQn : 0.00m) : item.ValorBaseIcms,
                // DESCRIÇÃO CAMPO 4 FAZENDO OUTRO CALCULO QUANDO A NOTA FOR NFS
                AliquotaImposto = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? (retido != null ? retido.AliquotaIssQn : 0.00m) : item.AliquotaIcms + item.PorcentagemFcp,
                // DESCRIÇÃO CAMPO 6
                ValorImposto = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? (retido != null ? retido.ValorIssQn : 0.00m) : item.ValorIcms + item.ValorFcpIcms,
                IsentasImposto = CalcularValorOutrasIpiIsentasIpi(nota, item, natureza, itensValidos, entidade, retido, false),
                OutrasImposto = CalcularValorOutrasIpiIsentasIpi(nota, item, natureza, itensValidos, entidade, retido, true),
                DescricaoCfop = item.DescricaoCfop,
                DescricaoExtensaoContabil = formaPagamento.TipoPagamento == TipoPagamento.Vista ? natureza.DescricaoExtensaoContabilVista : natureza.DescricaoExtensaoContabil,
                CodigoNota = nota.Codigo,
                AliquotaIcms = item.AliquotaIcms
            };
        }

        /// <summary>
        /// Amounts are summed over the group, while Natureza, tax type, both rates and the
        /// descriptive fields are copied from the first member. Members that differ in these fields
        /// keep only the first member's values.
        /// </summary>
        private ImpostoCfop PopularImpostoCfop(List<ImpostoCfop> imposto)
        {
            return new ImpostoCfop
            {
                Natureza = imposto.FirstOrDefault().Natureza,
                DescricaoExtensaoContabil = imposto.FirstOrDefault().DescricaoExtensaoContabil,
                CodigoNota = imposto.FirstOrDefault().CodigoNota,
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

        /// <summary>
        /// The item's total plus its freight, other-charges and insurance shares, IPI, IPI
        /// adjustment, monophasic ICMS, ICMS ST and FCP ST, minus its own discount and its share of
        /// the note discount. Its withheld taxes are also subtracted when the supplier deducts
        /// withholding from the note total.
        /// </summary>
        private decimal CalcularValorContabilNotaCompra(NotaCompra notaCompra, NotaCompraItens item, Entidade entidade, NotaCompraItensRetido retido, List<NotaCompraItens> itensValidos)
        {
            // The item must be in itensValidos, matched by CodigoId, because its position picks
            // its share from each split list; a missing item gives -1 and the indexing below
            // throws.
            var indexValidoItem = itensValidos.FindIndex(x => x.CodigoId == item.CodigoId);

            var itemValorTotal = itensValidos.Select(x => x.ValorTotal);
            var descontarRetido = entidade.DescontarRetencaoTotalNota && retido != null ? (retido.ValorInss + retido.ValorIssQn + retido.ValorIrrf + retido.ValorPis + retido.ValorCofins + retido.ValorCsll) : 0.00m;
            // Each note amount is split over the valid items, weighted by ValorTotal, giving one
            // value per item in itensValidos order.
            List<decimal> distribuirProporcionalmenteOutras = UtilitarioTexto.DistribuirProporcionalmente(notaCompra.ValorOutras, itemValorTotal, true, 2, false);
            List<decimal> distribuirProporcionalmenteFrete = UtilitarioTexto.DistribuirProporcionalmente(notaCompra.ValorFrete, itemValorTotal, true, 2, false);
            List<decimal> distribuirProporcionalmenteDesconto = UtilitarioTexto.DistribuirProporcionalmente(notaCompra.ValorDesconto, itemValorTotal, true, 2, false);
            List<decimal> distribuirProporcionalmenteSeguro = UtilitarioTexto.DistribuirProporcionalmente(notaCompra.ValorSeguro, itemValorTotal, true, 2, false);

            item.ValorOutras = distribuirProporcionalmenteOutras[indexValidoItem];
            item.ValorFreteNf = distribuirProporcionalmenteFrete[indexValidoItem];
            item.ValorDesconto = distribuirProporcionalmenteDesconto[indexValidoItem];
            item.ValorSeguro = distribuirProporcionalmenteSeguro[indexValidoItem];

            // Example: total 100.00, freight share 10.00, IPI 5.00, item discount 2.00 and
            // note-discount share 3.00 give 110.00.
            return Math.Round(item.ValorTotal + item.ValorFreteNf + item.ValorIpi + item.ValorAjusteIpi + item.ValorOutras + item.ValorSeguro + item.ValorIcmsMonofasico + item.ValorIcmsSt + item.ValorFcpSt - (item.ValorDescontoItem + item.ValorDesconto) - descontarRetido, 2);
        }

        /// <summary>
        /// Places the part of the accounting value outside the ICMS base into outras or isentas,
        /// chosen by the nature's CodigoInternoFiscalBaseIcms. Both stay 0.00 when the base equals
        /// the accounting value or exceeds it, and for any other code.
        /// </summary>
        private decimal CalcularValorOutrasIpiIsentasIpi(NotaCompra nota, NotaCompraItens item, NaturezaMaterial natureza, List<NotaCompraItens> itensValidos, Entidade entidade, NotaCompraItensRetido retido, bool isOutras)
        {
            var outras = 0.00m;
            var isentas = 0.00m;

            var valorContabil = CalcularValorContabilNotaCompra(nota, item, entidade, retido, itensValidos);
            if (item.ValorBaseIcms != valorContabil)
            {
                switch (natureza.CodigoInternoFiscalBaseIcms)
                {
                    // Code 1 puts the whole gap into outras: an accounting value of 110.00 and a
                    // base of 80.00 give 30.00. Code 2 puts the same gap into isentas.
                    case 1 when item.ValorBaseIcms <= valorContabil:
                        outras = valorContabil - item.ValorBaseIcms;
                        break;
                    case 2 when item.ValorBaseIcms <= valorContabil:
                        isentas = valorContabil - item.ValorBaseIcms;
                        break;
                    // Code 3 measures from the item total instead, so a total of 100.00 and a base
                    // of 80.00 give 20.00. When the nature credits ICMS ST, the IPI, ICMS ST and
                    // FCP ST go into isentas.
                    case 3:
                        {
                            if (item.ValorBaseIcms <= valorContabil)
                            {
                                outras = item.ValorTotal - item.ValorBaseIcms;
                                if (natureza.CreditaIcmsSt)
                                {
                                    isentas = item.ValorIpi + item.ValorIcmsSt + item.ValorFcpSt;
                                }
                            }

                            break;
                        }
                }
            }

            return Math.Round(isOutras ? isentas : outras, 2);
        }

        /// <summary>
        /// The taxes by CFOP of the invoice's valid items (with the supplier, the item's withheld
        /// taxes and nature and the invoice's payment form), merged by CFOP and rate.
        /// </summary>
        public List<ImpostoCfop> Buscar(NotaCompra nota, List<NotaCompraItens> itensValidos)
        {
            // First throws when the note's supplier row is missing.
            var entidade = _contexto.Entidades.First(x => x.Codigo == nota.CodigoEntidade);
            // A blank FormaPagamento stands in when none matches, so its TipoPagamento is the enum
            // default.
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();
            var retidos = _contexto.ObterTabela<NotaCompraItensRetido>().Where(x => x.CodigoEntrada == nota.Codigo).ToList();

            // Each item uses its own loaded NaturezaMaterial and the first withheld row whose
            // CodigoItem equals the item's Codigo.
            return itensValidos
                .Select(x => Criar(x, entidade, nota, retidos.FirstOrDefault(r => r.CodigoItem == x.Codigo), formaPagamento, x.NaturezaMaterial, itensValidos))
                .GroupBy(x => new { x.DescricaoCfop, x.AliquotaIcms })
                .Select(x => PopularImpostoCfop(x.ToList()))
                .ToList();
        }
}
}
