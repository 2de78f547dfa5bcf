/*
 * Builds the per-CFOP tax summary of an "other" note. Buscar loads the note's withheld taxes,
 * payment form, export configuration and company; Criar turns each valid item into an ImpostoCfop;
 * PopularImpostoCfop merges items that share CFOP description and ICMS rate. The entry and exit
 * accounting formulas spread the note's other, freight, discount and insurance totals over
 * itensValidos and write each share back onto the item, so the passed items are changed. The gap
 * between accounting value and ICMS base becomes an exempt or an other amount.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresarial.Repositorio;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas
{
    public class BuscarImpostosCfopServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosCfopServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }
        private ImpostoCfop Criar(OutrasNotasItens item, OutrasNotasEmitidas nota, OutrasNotasItensRetidos retido,
            FormaPagamento formaPagamento, NaturezaMaterial natureza, ConfiguracaoExportacaoContabil configuracaoExportacaoContabil, Empresa empresa,
            bool isEntrada, List<OutrasNotasItens> itensValidos)
        {
            // Natureza joins the CFOP digits with the nature's extension: "5.102" with extension
            // "01" gives 510201. The regular extension is used unless TipoPagamento is Vista, and
            // int.Parse throws on an empty or out-of-range digit string. Species NFS or NFSE, in
            // any case, mean ISS, with base, rate and value from the item's withheld record, or 0
            // when there is none. Other species use the item's ICMS plus FCP.
            return new ImpostoCfop
            {
                Natureza = int.Parse(new Regex("[^0-9]").Replace(item.DescricaoCfop, "") + (formaPagamento.TipoPagamento != TipoPagamento.Vista ? natureza.DescricaoExtensaoContabil : natureza.DescricaoExtensaoContabilVista)),
                TipoImposto = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? TipoImposto.Iss : TipoImposto.Icms,
                ValorContabilImposto = isEntrada ? CalcularValorContabilEntrada(nota, item, configuracaoExportacaoContabil.WebServiceEntradaDescontaFunrural, natureza, empresa.RamoAtividade != Mivorio.Empresarial.Entities.Empresa.Enum.RamoAtividade.Importacao, itensValidos) : CalcularValorContabilSaida(nota, natureza, item, itensValidos),
                BaseCalculoImposto = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? retido != null ? retido.ValorBaseCalculoIss : 0 : item.ValorBaseIcms,
                AliquotaImposto = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? retido != null ? retido.AliquotaIss : 0 : item.AliquotaIcms + item.AliquotaFcp,
                ValorImposto = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? retido != null ? retido.ValorIss : 0 : item.ValorIcms + item.ValorFcp,
                IsentasImposto = CalcularValorOutrasIpiIsentasIpi(nota, item, natureza, itensValidos, configuracaoExportacaoContabil, empresa, false, isEntrada),
                OutrasImposto = CalcularValorOutrasIpiIsentasIpi(nota, item, natureza, itensValidos, configuracaoExportacaoContabil, empresa, true, isEntrada),
                DescricaoCfop = item.DescricaoCfop,
                AliquotaIcms = item.AliquotaIcms + item.AliquotaFcp
            };
        }

        /// <summary>
        /// Recomputes the accounting value with the same formula Criar uses, so each item runs that
        /// formula three times.
        /// </summary>
        private decimal CalcularValorOutrasIpiIsentasIpi(OutrasNotasEmitidas nota, OutrasNotasItens item,
            NaturezaMaterial natureza, List<OutrasNotasItens> itensValidos, ConfiguracaoExportacaoContabil configuracaoExportacaoContabil, Empresa empresa, bool isOutras, bool isEntrada)
        {
            decimal valorOutras = 0;
            decimal valorIsentas = 0;

            var valorContabilImposto = isEntrada ? CalcularValorContabilEntrada(nota, item, configuracaoExportacaoContabil.WebServiceEntradaDescontaFunrural, natureza,
                                                                                empresa.RamoAtividade != Mivorio.Empresarial.Entities.Empresa.Enum.RamoAtividade.Importacao, itensValidos) :
                                                                                   CalcularValorContabilSaida(nota, natureza, item, itensValidos);

            // At most one of the two amounts is nonzero, and equal base and accounting value give
            // 0 for both. Example with accounting 120 and ICMS base 100: nature code 1 puts 20 in
            // exempt; otherwise other gets 20, except for Importacao companies, where other is 120
            // minus ICMS ST.
            if (item.ValorBaseIcms != valorContabilImposto)
            {
                if (natureza.CodigoInternoFiscalBaseIcms == 1)
                {
                    valorIsentas = valorContabilImposto - item.ValorBaseIcms;
                }
                else
                {
                    if (empresa.RamoAtividade != Mivorio.Empresarial.Entities.Empresa.Enum.RamoAtividade.Importacao)
                        valorOutras = valorContabilImposto - item.ValorBaseIcms;
                    else
                        valorOutras = valorContabilImposto - item.ValorIcmsSt;
                }
            }

            // Criar calls this once with isOutras false and once with true, taking one amount each
            // time.
            return Math.Round(isOutras ? valorOutras : valorIsentas, 2);
        }

        /// <summary>
        /// GroupBy only produces non-empty groups, so FirstOrDefault never returns null here.
        /// Amounts are summed over the group, while nature, tax type, rate and description come
        /// from its first item. Items with the same CFOP and rate but different nature extensions
        /// therefore merge under the first one's Natureza.
        /// </summary>
        private ImpostoCfop PopularImpostoCfop(List<ImpostoCfop> imposto)
            => new ImpostoCfop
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
                AliquotaIcms = imposto.FirstOrDefault().AliquotaIcms
            };

        /// <summary>
        /// validacao carries the configuration's WebServiceEntradaDescontaFunrural; when it is
        /// false, ValorFunrural is added. isRamoImportacao receives true for companies whose
        /// activity is not Importacao. ICMS ST is added only when that flag and the nature's
        /// CreditaIcmsSt both hold.
        /// </summary>
        private decimal CalcularValorContabilEntrada(OutrasNotasEmitidas nota, OutrasNotasItens item,
           bool validacao, NaturezaMaterial natureza, bool isRamoImportacao, List<OutrasNotasItens> itensValidos)
        {
            // The item must be in itensValidos, because its position picks its share of each
            // prorated note total. Those shares are stored on the item and used in the sum below.
            var indexItemValido = itensValidos.FindIndex(x => x.Codigo == item.Codigo);

            var valorTotalItens = itensValidos.Select(x => x.ValorTotal);
            var valoresOutras = nota.ValorOutras.DistribuirProporcionalmente(valorTotalItens, true, 2);
            var valoresFrete = nota.ValorFrete.DistribuirProporcionalmente(valorTotalItens, true, 2);
            var valoresDesconto = nota.ValorDesconto.DistribuirProporcionalmente(valorTotalItens, true, 2);
            var valoresSeguro = nota.ValorSeguro.DistribuirProporcionalmente(valorTotalItens, true, 2);

            item.ValorOutras = valoresOutras[indexItemValido];
            item.ValorFrete = valoresFrete[indexItemValido];
            item.ValorDesconto = valoresDesconto[indexItemValido];
            item.ValorSeguro = valoresSeguro[indexItemValido];

            var valorIcmsSt = natureza.CreditaIcmsSt == true && isRamoImportacao == true ? item.ValorIcmsSt : 0;

            // Example: total 100, freight 10, IPI 5 and discount 3, with no other terms, gives
            // 112. PIS and COFINS join only when the nature's flags ask for them.
            var valorContabil = item.ValorTotal +
                                item.ValorFrete +
                                item.ValorIpi +
                                item.ValorOutras +
                                item.ValorSeguro +
                                item.Valor2 +
                                item.ValorFcpSubstituicao +
                                (natureza.SomarPisTotalNf ? item.ValorPis : decimal.Zero) +
                                (natureza.SomarCofinsTotalNf ? item.ValorCofins : decimal.Zero) -
                                item.ValorDescontoItem -
                                item.ValorDesconto +
                                valorIcmsSt;

            // The result is rounded to two decimal places after Funrural is applied.
            return Math.Round(validacao ? valorContabil : valorContabil + item.ValorFunrural, 2);
        }
        /// <summary>
        /// Uses the same proration as the entry formula but differs in its terms. It adds
        /// ValorAjusteIcmsSt instead of Valor2, FCP substitution, PIS and COFINS, adds ICMS ST
        /// whenever the nature credits it, and has no Funrural term.
        /// </summary>
        private decimal CalcularValorContabilSaida(OutrasNotasEmitidas nota, NaturezaMaterial natureza, OutrasNotasItens item,
            List<OutrasNotasItens> itensValidos)
        {
            var indexItemValido = itensValidos.FindIndex(x => x.Codigo == item.Codigo);

            var valorTotalItens = itensValidos.Select(x => x.ValorTotal);
            var valoresOutras = nota.ValorOutras.DistribuirProporcionalmente(valorTotalItens, true, 2);
            var valoresFrete = nota.ValorFrete.DistribuirProporcionalmente(valorTotalItens, true, 2);
            var valoresDesconto = nota.ValorDesconto.DistribuirProporcionalmente(valorTotalItens, true, 2);
            var valoresSeguro = nota.ValorSeguro.DistribuirProporcionalmente(valorTotalItens, true, 2);

            item.ValorOutras = valoresOutras[indexItemValido];
            item.ValorFrete = valoresFrete[indexItemValido];
            item.ValorDesconto = valoresDesconto[indexItemValido];
            item.ValorSeguro = valoresSeguro[indexItemValido];

            var valorIcmsSt = natureza.CreditaIcmsSt == true ? item.ValorIcmsSt : 0;

            var valorContabil = item.ValorTotal +
                                item.ValorFrete +
                                item.ValorIpi +
                                item.ValorOutras +
                                item.ValorSeguro +
                                item.ValorAjusteIcmsSt -
                                item.ValorDescontoItem -
                                item.ValorDesconto +
                                valorIcmsSt;

            return Math.Round(valorContabil, 2);
        }

        /// <summary>
        /// The taxes by CFOP of the note's valid items (with each item's withheld taxes and nature,
        /// the note's payment form and the company's settings), merged by CFOP and rate; isEntrada
        /// picks the entry or the exit formula for the accounting value.
        /// </summary>
        public List<ImpostoCfop> Buscar(OutrasNotasEmitidas nota, List<OutrasNotasItens> itensValidos, bool isEntrada)
        {
            // Withheld rows are loaded once per note and matched to items by CodigoItem, taking
            // the first match.
            var retidos = _contexto.ObterTabela<OutrasNotasItensRetidos>().Where(x => x.CodigoNota == nota.Codigo).ToList();
            // A missing payment form or configuration falls back to a new default instance instead
            // of null. The configuration is matched by its Codigo against the note's
            // CodigoEmpresa. The company lookup uses First and throws when the company is absent.
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();
            var configuracao = _contexto.ConfiguracoesExportacaoContabil.FirstOrDefault(x => x.Codigo == nota.CodigoEmpresa) ?? new ConfiguracaoExportacaoContabil();
            var empresa = _contexto.Empresas.First(x => x.Codigo == nota.CodigoEmpresa);

            // The grouping key is the CFOP description plus the ICMS-plus-FCP rate. An empty
            // itensValidos gives an empty list.
            return itensValidos
                .Select(x => Criar(x, nota, retidos.FirstOrDefault(r => r.CodigoItem == x.CodigoItem), formaPagamento, x.NaturezaMaterial, configuracao, empresa, isEntrada, itensValidos))
                .ToList()
                .GroupBy(x => new { x.DescricaoCfop, x.AliquotaIcms })
                .Select(x => PopularImpostoCfop(x.ToList()))
                .ToList();
        }
}
}
