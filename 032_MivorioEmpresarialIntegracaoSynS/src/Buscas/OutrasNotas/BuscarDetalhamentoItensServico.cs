/*
 * Builds one DetalhamentoProduto per valid item of a note. Buscar loads the items' materials, the
 * note's payment form and the note's withheld-tax rows once, then calls Criar for each item. Criar
 * copies item values and combines them with the nature, the payment form and the withheld row. The
 * four Calcular methods split the note-level discount, expenses, freight and insurance across all
 * valid items, weighted by ValorTotal, and return the current item's share. The list passed to
 * Buscar is also the list those splits run over, and the item's position in it selects its share.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using IndicadorNaturezaFrete = Mivorio.IntegracaoSyn.Entidades.Enumeradores.IndicadorNaturezaFrete;
using TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas
{
    /// <summary>
    /// Holds no state except the database context passed in.
    /// </summary>
    public class BuscarDetalhamentoItensServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarDetalhamentoItensServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Maps one item to its output line; nota, formaPagamento and itensValidos are the same for
        /// every call from Buscar, while material, natureza and retido belong to this item.
        /// </summary>
        private DetalhamentoProduto Criar(OutrasNotasEmitidas nota, FormaPagamento formaPagamento,
            OutrasNotasItens itens, Material material, NaturezaMaterial natureza,
            OutrasNotasItensRetidos retido, List<OutrasNotasItens> itensValidos)
        {
            // The CFOP strips non-digits from DescricaoCfop, appends the nature's à vista or
            // regular extension and parses the result, e.g. "1.102" with extension "5" gives
            // 11025; an empty or non-numeric result makes int.Parse throw. ICMS and ICMS-ST rates
            // and values add their FCP parts, e.g. 18 + 2 gives 20. The ISS fields are filled, and
            // retido is read, only when Especie is NFS or NFSE in any letter case; other species
            // get 0. TipoEstoque is IndicadorPropriedade plus one, so 0 becomes 1.
            var detalhamentoProduto = new DetalhamentoProduto
            {
                Sequencia = itens.CodigoItem,
                CodigoCfop = int.Parse(new Regex(@"[^0-9]").Replace(itens.DescricaoCfop, "") +
                                       (formaPagamento.TipoPagamento == TipoPagamento.Vista
                                           ? natureza.DescricaoExtensaoContabilVista
                                           : natureza.DescricaoExtensaoContabil)),
                ReferenciaProduto = itens.CodigoProduto.ToString(),
                CodigoUnidadeMedida = itens.Unidade,
                Quantidade = itens.Quantidade,
                ValorUnitario = itens.ValorUnitario,
                ValorTotal = itens.ValorTotal,
                CodigoSituacaoTributaria =
                    int.Parse(new Regex(@"[^0-9]").Replace(itens.CodigoSituacaoTributaria, "")),
                ValorBaseCalculoIcms = itens.ValorBaseIcms,
                AliquotaIcms = itens.AliquotaIcms + itens.AliquotaFcp,
                ValorIcms = itens.ValorIcms + itens.ValorFcp,
                ValorIsentasIcms = itens.ValorIsentasIcms,
                ValorOutrasIcms = itens.ValorOutrasIcms,
                CstIpi = natureza.CodigoSituacaoTributariaIpiEntrada,
                ValorBaseCalculoIpi = itens.ValorBaseIpi,
                AliquotaIpi = itens.AliquotaIpi,
                ValorIpi = itens.ValorIpi,
                CstIss = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE"
                    ? int.Parse(new Regex(@"[^0-9]").Replace(itens.CodigoSituacaoTributaria, ""))
                    : 0,
                ValorBaseCalculoIss = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE"
                    ? retido.ValorBaseCalculoIss
                    : 0.00m,
                AliquotaIss = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE"
                    ? retido.AliquotaIss
                    : 0.00m,
                ValorIss = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE"
                    ? retido.ValorIss
                    : 0.00m,
                CstIcmsSt = int.Parse(natureza.SituacaoTributaria),
                ValorBaseCalculoIcmsSt = itens.ValorBaseIcmsSt,
                AliquotaIcmsSt = itens.AliquotaIcmsSt + itens.AliquotaFcpSt,
                ValorIcmsSt = itens.ValorIcmsSt + itens.ValorFcpSubstituicao,
                TipoEstoque = material.IndicadorPropriedade + 1,

                ValorDesconto = CalcularValorDesconto(nota, itens, itensValidos),
                ValorDespesa = CalcularValorOutros(nota, itens, itensValidos),
                ValorFrete = CalcularValorFrete(nota, itens, itensValidos),
                ValorSeguro = CalcularValorSeguro(nota, itens, itensValidos),
                IndicadorNaturezaFrete = (IndicadorNaturezaFrete)nota.CodigoFrete
            };
            return detalhamentoProduto;
        }

        /// <summary>
        /// Adds the item's own discount to its share of the note-level discount.
        /// </summary>
        private decimal CalcularValorDesconto(OutrasNotasEmitidas nota, OutrasNotasItens item, List<OutrasNotasItens> itensValidos)
        {
            // Finds the item's position in itensValidos by Codigo; the distribution result is read
            // at that same position.
            var index = itensValidos.FindIndex(x => x.Codigo == item.Codigo);
            // Passes the note's ValorDesconto to DistribuirProporcionalmente with every valid
            // item's ValorTotal as weights; each call recomputes the whole split, so Buscar runs
            // one full split per item.
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, itensValidos.Select(x => x.ValorTotal),
                true, 2)[index] + item.ValorDescontoItem;
        }

        /// <summary>
        /// Returns the item's share of the note's insurance, with no item-level amount added.
        /// </summary>
        private decimal CalcularValorSeguro(OutrasNotasEmitidas nota, OutrasNotasItens item, List<OutrasNotasItens> itensValidos)
        {
            var index = itensValidos.FindIndex(x => x.Codigo == item.Codigo);
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorSeguro, itensValidos.Select(x => x.ValorTotal),
                true, 2)[index];
        }

        /// <summary>
        /// Returns the item's share of the note's freight, weighted by ValorTotal like the
        /// discount.
        /// </summary>
        private decimal CalcularValorFrete(OutrasNotasEmitidas nota, OutrasNotasItens item, List<OutrasNotasItens> itensValidos)
        {
            var index = itensValidos.FindIndex(x => x.Codigo == item.Codigo);
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorFrete, itensValidos.Select(x => x.ValorTotal),
                true, 2)[index];
        }

        /// <summary>
        /// Returns the item's share of ValorOutras, which Criar stores as ValorDespesa.
        /// </summary>
        private decimal CalcularValorOutros(OutrasNotasEmitidas nota, OutrasNotasItens item, List<OutrasNotasItens> itensValidos)
        {
            var index = itensValidos.FindIndex(x => x.Codigo == item.Codigo);
            // Passes 7 here, where the discount, freight and insurance splits pass 2.
            return UtilitarioTexto.DistribuirProporcionalmente(nota.ValorOutras, itensValidos.Select(x => x.ValorTotal),
                true, 7)[index];
        }

        /// <summary>One line per valid item of the note, with its item, nature and withheld taxes.</summary>
        public List<DetalhamentoProduto> Buscar(OutrasNotasEmitidas nota, List<OutrasNotasItens> itensValidos)
        {
            // Takes the distinct product codes so the materials come back in one query instead of
            // one query per item.
            var codigosMateriais = itensValidos.Select(x => x.CodigoProduto).Distinct().ToList();
            var materiais = _contexto.Materiais.Where(x => codigosMateriais.Contains(x.Codigo)).ToList();
            // A payment form code that matches no row gives an empty FormaPagamento, so Criar can
            // still read TipoPagamento.
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();
            // Loads every withheld row of the note; below, each item is matched to a row by
            // CodigoItem, and an item without one gets null.
            var retidos = _contexto.ObterTabela<OutrasNotasItensRetidos>().Where(x => x.CodigoNota == nota.Codigo).ToList();

            // Each item's product must be among the loaded materials, or First throws. The output
            // order follows itensValidos.
            return itensValidos
                .Select(x => Criar(nota, formaPagamento, x, materiais.First(m => m.Codigo == x.CodigoProduto), x.NaturezaMaterial, retidos.FirstOrDefault(r => r.CodigoItem == x.CodigoItem), itensValidos))
                .ToList();
        }
}
}
