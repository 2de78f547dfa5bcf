/*
 * Turns the valid product items and service lines of an outgoing invoice into detail records, with
 * items first and services after them. Buscar loads the materials for every item and service code
 * in one query, along with the company's export settings. It then calls CriarItem for each item
 * and CriarServico for each service. The invoice discount is apportioned across items and services
 * together, while freight, insurance and other expenses are apportioned across items only, so
 * services carry zero for them. Both builders fill ValorOutrasIcms first and set ValorIsentasIcms
 * only when that comes out zero.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarDetalhamentoItensServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarDetalhamentoItensServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        private DetalhamentoProduto CriarItem(NotaFiscal nota, NotaFiscalItens itens, Material material, NaturezaMaterial natureza, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            // ICMS and ICMS-ST rates and values include their FCP parts, and the ISS fields are
            // zero. The CFOP is the digits of the item's CFOP description followed by the digits
            // of the nature's extension, so "5.102" and "-01" give 510201; int.Parse throws if no
            // digits remain. CodigoSituacaoTributaria and CstIss both come from the digits of the
            // item's tax situation. CstIcmsSt parses the nature's value without stripping, so that
            // value must be a plain integer. TipoEstoque is the material's IndicadorPropriedade
            // plus one.
            var retorno = new DetalhamentoProduto
            {
                AliquotaIcms = itens.AliquotaIcms + itens.AliquotaFcp,
                AliquotaIcmsSt = itens.AliquotaIcmsSt + itens.AliquotaFcpSt,
                AliquotaIpi = itens.AliquotaIpi,
                AliquotaIss = (decimal?)0.00m,
                CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(itens.DescricaoCfop + natureza.DescricaoExtensaoContabil, "")),
                CodigoSituacaoTributaria = int.Parse(new Regex("[^0-9]").Replace(itens.CodigoSituacaoTributaria, "")),
                CodigoUnidadeMedida = itens.Unidade,
                CstIcmsSt = int.Parse(natureza.SituacaoTributaria),
                CstIpi = natureza.CodigoSituacaoTributariaIpiSaida ?? 0,
                CstIss = int.Parse(new Regex("[^0-9]").Replace(itens.CodigoSituacaoTributaria, "")),
                IndicadorNaturezaFrete = (IndicadorNaturezaFrete)nota.CodigoFrete,
                Quantidade = itens.Quantidade,
                ReferenciaProduto = itens.CodigoMaterial.ToString(),
                Sequencia = itens.CodigoItem,
                TipoEstoque = material.IndicadorPropriedade + 1,
                ValorBaseCalculoIcms = itens.ValorBaseIcms,
                ValorBaseCalculoIcmsSt = itens.ValorBaseIcmsSt,
                ValorBaseCalculoIpi = itens.ValorBaseIpi,
                ValorBaseCalculoIss = (decimal?)0.00m,
                ValorDesconto = CalcularValorDesconto(nota, itens, itensValidos, servicosValidos),
                ValorDespesa = CalcularValorOutros(nota, itens, itensValidos),
                ValorFrete = CalcularValorFrete(nota, itens, itensValidos),
                ValorIcms = itens.ValorIcms + itens.ValorFcpIcms,
                ValorIcmsSt = itens.ValorIcmsSt + itens.ValorFcpSt,
                ValorIpi = itens.ValorIpi,
                ValorIss = (decimal?)0.00m,
                ValorSeguro = CalcularValorSeguro(nota, itens, itensValidos),
                ValorTotal = itens.ValorTotal,
                ValorUnitario = itens.ValorUnitario,
            };
            // The exempt value is requested only when outras is zero; both values come from the
            // same base-versus-total comparison.
            retorno.ValorOutrasIcms = CalcularValorOutrasIpiIsentasIpiItem(itens, natureza, true);
            if (retorno.ValorOutrasIcms == decimal.Zero) retorno.ValorIsentasIcms = CalcularValorOutrasIpiIsentasIpiItem(itens, natureza, false);
            return retorno;
        }

        private DetalhamentoProduto CriarServico(NotaFiscal nota, Material material, NaturezaMaterial natureza, NotaFiscalServico servicos, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos, ConfiguracaoExportacaoContabil configuracoes)
        {
            // Service lines carry no ICMS, ICMS-ST or IPI amounts, freight, insurance or expenses.
            // The ISS rate, base and value come from the service, and a missing ISS base is read
            // as zero. A blank text form of the nature's ISS tax situation becomes "0" before its
            // digits are parsed. Only the discount is apportioned, using the combined
            // item-and-service weights.
            var retorno = new DetalhamentoProduto
            {
                AliquotaIcms = 0.00m,
                AliquotaIcmsSt = 0.00m,
                AliquotaIpi = 0.00m,
                AliquotaIss = servicos.AliquotaIss,
                CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(servicos.DescricaoCfop + natureza.DescricaoExtensaoContabil, "")),
                CodigoSituacaoTributaria = int.Parse(new Regex("[^0-9]").Replace(string.IsNullOrWhiteSpace(natureza.CodigoSituacaoTributariaIss.ToString()) ? "0" : natureza.CodigoSituacaoTributariaIss.ToString(), "")),
                CodigoUnidadeMedida = servicos.Unidade,
                CstIcmsSt = int.Parse(natureza.SituacaoTributaria),
                CstIpi = natureza.CodigoSituacaoTributariaIpiSaida ?? 0,
                CstIss = natureza.CodigoSituacaoTributariaIss,
                IndicadorNaturezaFrete = (IndicadorNaturezaFrete)nota.CodigoFrete,
                Quantidade = servicos.Quantidade,
                ReferenciaProduto = servicos.CodigoServico.ToString(),
                Sequencia = servicos.CodigoItem,
                TipoEstoque = material.IndicadorPropriedade + 1,
                ValorBaseCalculoIcms = 0.00m,
                ValorBaseCalculoIcmsSt = 0.00m,
                ValorBaseCalculoIpi = 0.00m,
                ValorBaseCalculoIss = servicos.ValorBaseCalculoIss ?? 0.00m,
                ValorDesconto = CalcularValorDesconto(nota, servicos, itensValidos, servicosValidos),
                ValorDespesa = 0.00m,
                ValorFrete = 0.00m,
                ValorIcms = 0.00m,
                ValorIcmsSt = 0.00m,
                ValorIpi = 0.00m,
                ValorIsentasIcms = 0.00m,
                ValorIss = servicos.ValorIss,
                ValorOutrasIcms = 0.00m,
                ValorSeguro = 0.00m,
                ValorTotal = servicos.ValorTotal,
                ValorUnitario = servicos.ValorUnitario
            };
            // Replaces the zero set in the initializer with the service figure; the zero set for
            // the exempt value is replaced only when outras stays zero.
            retorno.ValorOutrasIcms = CalcularValorOutrasIpiIsentasIpiServico(servicos, natureza, configuracoes, true);
            if (retorno.ValorOutrasIcms == decimal.Zero) retorno.ValorIsentasIcms = CalcularValorOutrasIpiIsentasIpiServico(servicos, natureza, configuracoes, false);
            return retorno;
        }

        /// <summary>
        /// Classifies the part of the item total that the ICMS base does not cover. When
        /// CodigoInternoFiscalBaseIcms is 1 that gap is exempt, otherwise it is other. For example,
        /// a total of 100 with a base of 60 gives 40, which is exempt when the code is 1. When the
        /// base equals or exceeds the total, both results are zero. isOutras selects which of the
        /// two is returned.
        /// </summary>
        private decimal CalcularValorOutrasIpiIsentasIpiItem(NotaFiscalItens itens, NaturezaMaterial natureza, bool isOutras)
        {
            var valorIsentasIcmsRetorno = 0.00m;
            var valorOutrosIcmsRetorno = 0.00m;
            if(itens.ValorBaseIcms != itens.ValorTotal)
            {
                if(natureza.CodigoInternoFiscalBaseIcms == 1 && itens.ValorBaseIcms <= itens.ValorTotal)
                {
                    valorIsentasIcmsRetorno = itens.ValorTotal - itens.ValorBaseIcms;
                }
                else if(itens.ValorBaseIcms <= itens.ValorTotal)
                {
                    valorOutrosIcmsRetorno = itens.ValorTotal - itens.ValorBaseIcms;
                }
            }
            return isOutras ? valorOutrosIcmsRetorno : valorIsentasIcmsRetorno;
        }

        /// <summary>
        /// Service counterpart of the item split, except that it returns the whole, possibly
        /// reduced, total rather than the gap between total and base. When ExportarNfseValorTotal
        /// is above zero, the six retained taxes are subtracted first, so a total of 1000 with 150
        /// retained gives 850.
        /// </summary>
        private decimal CalcularValorOutrasIpiIsentasIpiServico(NotaFiscalServico itens, NaturezaMaterial natureza, ConfiguracaoExportacaoContabil configuracoes, bool isOutras)
        {
            var valorIsentasIcmsRetorno = 0.00m;
            var valorOutrosIcmsRetorno = 0.00m;
            var valorTotal = itens.ValorTotal;
            if (configuracoes.ExportarNfseValorTotal > 0)
            {
                valorTotal -= itens.ValorIrrfRetido + itens.ValorInssRetido + itens.ValorIssRetido + itens.ValorCofinsRetido + itens.ValorPisRetido + itens.ValorCsllRetido;
            }
            // If the ISS base is null, the lifted comparisons make != true and <= false, so both
            // results stay zero.
            if(itens.ValorBaseCalculoIss != valorTotal)
            {
                if(natureza.CodigoInternoFiscalBaseIcms == 1 && itens.ValorBaseCalculoIss <= valorTotal)
                {
                    valorIsentasIcmsRetorno = valorTotal;
                }
                else if(itens.ValorBaseCalculoIss <= valorTotal)
                {
                    valorOutrosIcmsRetorno = valorTotal;
                }
            }
            return isOutras ? valorOutrosIcmsRetorno : valorIsentasIcmsRetorno;
        }

        /// <summary>
        /// The weights are the item totals followed by the service totals, so this item's entry in
        /// the DistribuirProporcionalmente result for the invoice discount sits at its index in
        /// itensValidos. The item's own ValorDescontoItem is added to that entry. The item must be
        /// present in itensValidos, matched by Codigo.
        /// </summary>
        private decimal CalcularValorDesconto(NotaFiscal nota, NotaFiscalItens item, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            var valoresTotalItens = itensValidos.Select(x => x.ValorTotal).Concat(servicosValidos.Select(x => x.ValorTotal));
            var posicao = itensValidos.FindIndex(x => x.Codigo == item.Codigo);
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, valoresTotalItens, true)[posicao] + item.ValorDescontoItem;
        }

        private decimal CalcularValorDesconto(NotaFiscal nota, NotaFiscalServico servico, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            var valoresTotalItens = itensValidos.Select(x => x.ValorTotal).Concat(servicosValidos.Select(x => x.ValorTotal));
            // Services follow all items in the weight sequence, so the index is offset by the item
            // count. With 2 items, the second service (index 1) reads position 3.
            var posicao = servicosValidos.FindIndex(x => x.CodigoId == servico.CodigoId) + itensValidos.Count;
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, valoresTotalItens, true)[posicao] + servico.ValorDescontoItem;
        }

        /// <summary>
        /// Insurance, like freight and other expenses, is weighted by item totals only, so services
        /// take no part in it.
        /// </summary>
        private decimal CalcularValorSeguro(NotaFiscal nota, NotaFiscalItens item, List<NotaFiscalItens> itensValidos)
        {
            var posicao = itensValidos.FindIndex(x => x.Codigo == item.Codigo);
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorSeguro, itensValidos.Select(x => x.ValorTotal), true)[posicao];
        }

        private decimal CalcularValorFrete(NotaFiscal nota, NotaFiscalItens item, List<NotaFiscalItens> itensValidos)
        {
            var posicao = itensValidos.FindIndex(x => x.Codigo == item.Codigo);
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorFrete, itensValidos.Select(x => x.ValorTotal), true)[posicao];
        }

        private decimal CalcularValorOutros(NotaFiscal nota, NotaFiscalItens item, List<NotaFiscalItens> itensValidos)
        {
            var posicao = itensValidos.FindIndex(x => x.Codigo == item.Codigo);
            // Unlike the discount, freight and insurance calls, this one passes an extra argument,
            // 7, to DistribuirProporcionalmente.
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorOutras, itensValidos.Select(x => x.ValorTotal), true, 7)[posicao];
        }

        /// <summary>
        /// One line per valid item and per valid service of the invoice, each with its item and
        /// nature; services also with the company's accounting export settings.
        /// </summary>
        public List<DetalhamentoProduto> Buscar(NotaFiscal nota, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            // Item material codes and service codes are merged and deduplicated, so a single query
            // fetches every material needed.
            var codigosMateriais = itensValidos.Select(x => x.CodigoMaterial).Concat(servicosValidos.Select(x => x.CodigoServico)).Distinct().ToList();
            var materiais = _contexto.Materiais.Where(x => codigosMateriais.Contains(x.Codigo)).ToList();
            // When the company has no export settings row, a new instance is used instead of null.
            var configuracoes = _contexto.ConfiguracoesExportacaoContabil.FirstOrDefault(x => x.Codigo == nota.CodigoEmpresa) ?? new ConfiguracaoExportacaoContabil();

            // First throws when a code has no material row. Items come first and services after
            // them, which matches the order the discount positions rely on.
            return itensValidos.Select(x => CriarItem(nota, x, materiais.First(m => m.Codigo == x.CodigoMaterial), x.NaturezaMaterial, itensValidos, servicosValidos))
                .Concat(servicosValidos.Select(x => CriarServico(nota, materiais.First(m => m.Codigo == x.CodigoServico), x.NaturezaMaterial, x, itensValidos, servicosValidos, configuracoes)))
                .ToList();
        }
}
}
