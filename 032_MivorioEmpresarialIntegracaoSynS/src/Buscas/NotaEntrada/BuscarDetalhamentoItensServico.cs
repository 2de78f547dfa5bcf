/*
 * Builds the item lines of a purchase invoice for the integration. Buscar loads the invoice's
 * materials, payment form, withheld-tax rows and company once, then calls Criar for each valid
 * item. Criar derives the CFOP, tax codes and values, and per-item shares of the invoice's
 * discount, other expenses, freight and insurance. The same itensValidos list is passed to every
 * share calculation, so each item's share is taken from one split of the invoice totals over that
 * list.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.Empresarial.Entities.Empresa.Enum;
using Mivorio.Empresarial.Utilitarios;
using System;
using Mivorio.Empresarial.Repositorio;
namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    /// <summary>
    /// Holds only the injected context, which is read only inside Buscar.
    /// </summary>
    public class BuscarDetalhamentoItensServico
    {

        private readonly BancoContextoBase _contexto;

        public BuscarDetalhamentoItensServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        private DetalhamentoProduto Criar(
             NotaCompra nota,
             FormaPagamento formaPagamento,
             NotaCompraItens itens,
             Material material,
             NaturezaMaterial natureza,
             NotaCompraItensRetido retido,
             Empresa empresa,
             List<NotaCompraItens> itensValidos)
        {

            // The CFOP is the description's digits followed by the nature's accounting extension,
            // using the cash extension only when the payment type is Vista. For example, "1.102"
            // with extension "01" becomes 110201. int.Parse throws if the combined text is empty
            // or exceeds int range.
            DetalhamentoProduto item = new DetalhamentoProduto()
            {
                Sequencia = itens.Codigo,
                CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(itens.DescricaoCfop, string.Empty) + (formaPagamento.TipoPagamento != BD.Enumeradores.TipoPagamento.Vista ? natureza.DescricaoExtensaoContabil : natureza.DescricaoExtensaoContabilVista)),
                ReferenciaProduto = material.CodigoRefencia,
                CodigoUnidadeMedida = itens.Unidade,
                Quantidade = itens.Quantidade,
                ValorUnitario = CalcularValorUnitario(empresa, natureza, itens),
                ValorTotal = CalcularValorTotal(itens, natureza),
                CodigoSituacaoTributaria = int.Parse(new Regex("[^0-9]").Replace(itens.CodigoSituacaoTributaria ?? "000", string.Empty)),
                ValorBaseCalculoIcms = itens.ValorBaseIcms,
                AliquotaIcms = itens.AliquotaIcms + itens.PorcentagemFcp,
                ValorIcms = itens.ValorIcms + itens.ValorFcpIcms,
                ValorIsentasIcms = itens.ValorIsentasIcms,
                ValorOutrasIcms = itens.ValorOutrasIcms,
                CstIpi = natureza.CodigoSituacaoTributariaIpiEntrada,
                ValorBaseCalculoIpi = itens.ValorBaseIpi,
                AliquotaIpi = itens.AliquotaIpi,
                ValorIpi = itens.ValorIpi,
                CstIss = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? int.Parse(new Regex("[^0-9]").Replace(itens.CodigoSituacaoTributaria ?? "000", string.Empty)) : 0,
                ValorBaseCalculoIss = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? retido?.ValorBaseCalculoIssQn : 0.0m,
                AliquotaIss = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? retido?.AliquotaIssQn : 0.0m,
                ValorIss = nota.Especie.ToUpper() == "NFS" || nota.Especie.ToUpper() == "NFSE" ? retido?.ValorIssQn : 0.0m,
                CstIcmsSt = int.Parse(natureza.SituacaoTributaria),
                ValorBaseCalculoIcmsSt = itens.ValorBaseIcmsSt,
                AliquotaIcmsSt = itens.AliquotaIcmsSt + itens.PorcentagemFcpSt ?? 0.0m,
                ValorIcmsSt = itens.ValorIcmsSt + itens.ValorFcpSt,
                ValorDesconto = CalcularValorDescontoRateado(nota, itens, itensValidos),
                ValorDespesa = CalcularValorOutrasRateado(nota, itens, itensValidos),
                TipoEstoque = material.IndicadorPropriedade + 1,
                ValorFrete = CalcularValorFreteRateado(nota, itens, itensValidos),
                ValorSeguro = CalcularValorSeguroRateado(nota, itens, itensValidos),
                IndicadorNaturezaFrete = (IndicadorNaturezaFrete)nota.CodigoFrete
            };
            return item;
        }

        /// <summary>
        /// IPI and ICMS-ST are folded into the unit price per unit unless the nature credits them.
        /// Companies in OrganizacoesInternacionais leave ICMS-ST out. For example, price 10, IPI 5
        /// and ICMS-ST 2 over quantity 4 give 10 + 1.25 + 0.5 = 11.75. A zero quantity throws when
        /// a tax is not credited.
        /// </summary>
        public decimal CalcularValorUnitario(Empresa empresa, NaturezaMaterial natureza, NotaCompraItens item)
        {
            var valorIpiUnitario = natureza.CreditaIPI ? 0.0M : item.ValorIpi / item.Quantidade;
            var valorIcmsStUnitario = natureza.CreditaIcmsSt ? 0.0M : item.ValorIcmsSt / item.Quantidade;

            return empresa.RamoAtividade != RamoAtividade.OrganizacoesInternacionais
                ? Math.Round(item.ValorUnitario + valorIpiUnitario + valorIcmsStUnitario, 2)
                : Math.Round(item.ValorUnitario + valorIpiUnitario, 2);
        }

        /// <summary>
        /// Applies the same credit rules as CalcularValorUnitario to whole-item totals, but without
        /// rounding and without the RamoAtividade exception.
        /// </summary>
        private decimal CalcularValorTotal(NotaCompraItens item, NaturezaMaterial natureza)
        {
            decimal valorTotalCalculado = item.ValorTotal;
            if (natureza.CreditaIPI == false)
            {
                valorTotalCalculado += item.ValorIpi;
            }
            if (natureza.CreditaIcmsSt == false)
            {
                valorTotalCalculado += item.ValorIcmsSt;
            }
            return valorTotalCalculado;
        }

        /// <summary>
        /// The invoice discount is split over every valid item by ValorTotal, this item's position
        /// in the list picks its share, and the item's own discount is then added. FindIndex takes
        /// the first item with the same CodigoId.
        /// </summary>
        private decimal CalcularValorDescontoRateado(NotaCompra nota, NotaCompraItens item, List<NotaCompraItens> itensValidos)
        {
            int indexItem = itensValidos.FindIndex(x => x.CodigoId == item.CodigoId);
            var descontoRateado = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, itensValidos.Select(x => x.ValorTotal), true)[indexItem];

            return descontoRateado + item.ValorDescontoItem;
        }

        /// <summary>
        /// Same split as the discount, without an item-level amount added.
        /// </summary>
        private decimal CalcularValorOutrasRateado(NotaCompra nota, NotaCompraItens item, List<NotaCompraItens> itensValidos)
        {
            int indexItem = itensValidos.FindIndex(x => x.CodigoId == item.CodigoId);
            var outrasRateadas = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorOutras, itensValidos.Select(x => x.ValorTotal), true)[indexItem];

            return outrasRateadas;
        }

        /// <summary>
        /// Freight share only, split the same way as the discount.
        /// </summary>
        private decimal CalcularValorFreteRateado(NotaCompra nota, NotaCompraItens item, List<NotaCompraItens> itensValidos)
        {
            int indexItem = itensValidos.FindIndex(x => x.CodigoId == item.CodigoId);
            var freteRateado = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorFrete, itensValidos.Select(x => x.ValorTotal), true)[indexItem];

            return freteRateado;
        }

        /// <summary>
        /// Insurance share only, split the same way as the discount.
        /// </summary>
        private decimal CalcularValorSeguroRateado(NotaCompra nota, NotaCompraItens item, List<NotaCompraItens> itensValidos)
        {
            int indexItem = itensValidos.FindIndex(x => x.CodigoId == item.CodigoId);
            var seguroRateado = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorSeguro, itensValidos.Select(x => x.ValorTotal), true)[indexItem];

            return seguroRateado;
        }

        /// <summary>One line per valid item of the invoice, with its item, nature and withheld taxes.</summary>
        public List<DetalhamentoProduto> Buscar(NotaCompra nota, List<NotaCompraItens> itensValidos)
        {
            // The materials are loaded in one query. materiais.First later throws if an item's
            // material is absent.
            var codigosMateriais = itensValidos.Select(x => x.CodigoMaterial).Distinct().ToList();
            var materiais = _contexto.Materiais.Where(x => codigosMateriais.Contains(x.Codigo)).ToList();
            // A missing payment form is replaced with an empty one so that Criar can still read
            // its TipoPagamento.
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();
            // Withheld-tax rows are matched to items by item code, and items without a row get
            // null ISS values.
            var retidos = _contexto.ObterTabela<NotaCompraItensRetido>().Where(x => x.CodigoEntrada == nota.Codigo).ToList();
            // First throws when the invoice's company does not exist.
            var empresa = _contexto.Empresas.First(x => x.Codigo == nota.CodigoEmpresa);

            return itensValidos
                .Select(x => Criar(nota, formaPagamento, x, materiais.First(m => m.Codigo == x.CodigoMaterial), x.NaturezaMaterial, retidos.FirstOrDefault(r => r.CodigoItem == x.Codigo), empresa, itensValidos))
                .ToList();
        }
}
}
