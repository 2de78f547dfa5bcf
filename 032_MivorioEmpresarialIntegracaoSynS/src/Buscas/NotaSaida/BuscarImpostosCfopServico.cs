/*
 * Builds per-CFOP tax summary rows for an outgoing invoice: ICMS rows from product items and ISS
 * rows from service lines. Buscar loads the requested items and services from the database and
 * joins each one with the invoice's company or entity and with its material nature. CriarItem or
 * CriarServico turns each joined row into an ImpostoCfop, and the rows are then grouped by CFOP
 * description and rate and summed. While the accounting value is computed, the loaded item and
 * service objects get their share of the invoice's other expenses, freight, discount and insurance
 * written onto them. The discount is spread over items and services together, with the items first
 * and the services after them.
 */
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarImpostosCfopServico
    {
        private readonly BancoContextoBase _contexto;
        public BuscarImpostosCfopServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }
        /// <summary>
        /// The Natureza code is made by keeping only the digits of the CFOP description plus the
        /// nature's extension, so "5.102" with "01" gives 510201. int.Parse throws if no digits
        /// remain or the number is too large for an int. Rate and tax value both include FCP. ICMS
        /// ST counts toward the accounting value when the nature credits ICMS ST or the company is
        /// in the public sector.
        /// </summary>
        private ImpostoCfop CriarItem(NotaFiscalItens itens, NotaFiscal nota, NaturezaMaterial natureza, Empresa empresa, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            return new ImpostoCfop()
            {
                Natureza = int.Parse(new Regex(@"[^0-9]").Replace(itens.DescricaoCfop + natureza.DescricaoExtensaoContabil, "")),
                TipoImposto =  TipoImposto.Icms
                ,

                ValorContabilImposto = CalcularValorContabilNotaVenda(nota, itens,itensValidos,servicosValidos, natureza.CreditaIcmsSt || empresa.RamoAtividade == Entities.Empresa.Enum.RamoAtividade.SetorPublico),
                BaseCalculoImposto = itens.ValorBaseIcms,
                AliquotaImposto = itens.AliquotaIcms + itens.AliquotaFcp,
                ValorImposto = itens.ValorIcms  + itens.ValorFcpIcms,
                IsentasImposto = itens.ValorIsentasIcms,
                OutrasImposto = itens.ValorOutrasIcms,
                DescricaoCfop = itens.DescricaoCfop + natureza.DescricaoExtensaoContabil,
                AliquotaIcms = itens.AliquotaIcms + itens.AliquotaFcp
            };
        }
        /// <summary>
        /// Isentas and outras are fixed at zero for ISS. The ISS rate is also stored in
        /// AliquotaIcms because Buscar groups on that field.
        /// </summary>
        private ImpostoCfop CriarServico(NotaFiscalServico servico, NotaFiscal nota, Entidade entidade, NaturezaMaterial natureza, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            return new ImpostoCfop()
            {
                Natureza = int.Parse(new Regex(@"[^0-9]").Replace(servico.DescricaoCfop + natureza.DescricaoExtensaoContabil, "")),
                TipoImposto = TipoImposto.Iss,
                ValorContabilImposto = CalcularValorContabilNotaVenda(nota, servico,entidade,itensValidos,servicosValidos),
                BaseCalculoImposto = servico?.ValorBaseCalculoIss,
                AliquotaImposto = servico?.AliquotaIss,
                ValorImposto = servico?.ValorIss,
                IsentasImposto = 0.00m,
                OutrasImposto = 0.00m,
                DescricaoCfop = servico.DescricaoCfop + natureza.DescricaoExtensaoContabil,
                AliquotaIcms = servico?.AliquotaIss
            };
        }
        /// <summary>
        /// The item is located in itensValidos by Codigo, and that position is used to read each
        /// distributed list. Other expenses, freight and insurance are spread over the product
        /// totals only. The discount is spread over products followed by services, so a product's
        /// position is the same in both lists. FindIndex returns -1 when no product matches, and
        /// indexing with -1 then throws.
        /// </summary>
        private decimal CalcularValorContabilNotaVenda(NotaFiscal nota, NotaFiscalItens item, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos, bool validacao)
        {
            int indice = itensValidos.FindIndex(itens => itens.Codigo == item.Codigo);

            var descontos = itensValidos.Select(x => x.ValorTotal).Concat(servicosValidos.Select(x => x.ValorTotal));
            var valoresTotalItens = itensValidos.Select(x => x.ValorTotal);


            var valoresOutraDespesas = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorOutras, valoresTotalItens, true, 2, false);
            var valoresFrete = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorFrete, valoresTotalItens, true, 2, false);
            var valoresDescontoItem = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, descontos, true, 2, false);
            var valoresSeguro = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorSeguro, valoresTotalItens, true, 2, false);

            // These writes change the item object itself, and CalcularValorContabil reads the
            // freight, other, discount and insurance fields from it.
            item.ValorOutras = valoresOutraDespesas[indice];
            item.ValorFrete = valoresFrete[indice];
            item.ValorDesconto = valoresDescontoItem[indice];
            item.ValorSeguro = valoresSeguro[indice];
            
            return CalcularValorContabil(item, validacao);
        }
        private decimal CalcularValorContabilNotaVenda(NotaFiscal nota, NotaFiscalServico servico, Entidade entidade, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            var descontos = itensValidos.Select(x => x.ValorTotal).Concat(servicosValidos.Select(x => x.ValorTotal));

            // The discount list holds every product before any service, so the service's position
            // is offset by the number of products. With 3 products and 2 services, the second
            // service reads index 1 + 3 = 4.
            var indice = servicosValidos.FindIndex(s => s.CodigoId == servico.CodigoId) + itensValidos.Count;

            var valoresDesconto = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, descontos, true, 2, false);

            servico.ValorDesconto = valoresDesconto[indice];
            
            // Retentions come off the value only when the entity is flagged to discount retentions
            // from the note total.
            var retencao = entidade.DescontarRetencaoTotalNota ? servico.ValorDescontoRetencoes : 0.00m;
            return CalcularValorContabil(servico, retencao); 
        }
        /// <summary>
        /// Both sums are the same except that the ICMS ST value is added when validacao is true.
        /// For example, total 100, freight 10, IPI 5, item discount 2 and distributed discount 3
        /// give 110; with an ST value of 8 the result is 118.
        /// </summary>
        private decimal CalcularValorContabil(NotaFiscalItens item, bool validacao)
        {
            if (!validacao)
            {
                return item.ValorTotal +
                                   item.ValorFrete +
                                   item.ValorIpi +
                                   item.ValorOutras +
                                   item.ValorSeguro -
                                   item.ValorDescontoItem -
                                   item.ValorDesconto;
            }
            return item.ValorTotal +
                                   item.ValorFrete +
                                   item.ValorIpi +
                                   item.ValorOutras +
                                   item.ValorIcmsSt +
                                   item.ValorSeguro -
                                   item.ValorDescontoItem -
                                   item.ValorDesconto;
        }
        /// <summary>
        /// The service value is its total minus the item discount, the distributed discount, other
        /// retentions and the optional retained amount.
        /// </summary>
        private decimal CalcularValorContabil(NotaFiscalServico servico, decimal valorRetido)
        {
            return servico.ValorTotal -
                                  servico.ValorDescontoItem -
                                  servico.ValorDesconto -
                                  servico.ValorOutrasRetencoes -
                                  valorRetido;
        }
        /// <summary>
        /// Collapses one group into a single row: nature, type, rates and description come from the
        /// first element, and the monetary fields are summed. The groups produced by GroupBy are
        /// never empty, so a first element always exists.
        /// </summary>
        private ImpostoCfop PopularImpostoCfop(List<ImpostoCfop> imposto)
        {
            return new ImpostoCfop()
            {
                Natureza= imposto.FirstOrDefault().Natureza,
                TipoImposto= imposto.FirstOrDefault().TipoImposto,
                ValorContabilImposto = imposto.Sum(y => y.ValorContabilImposto),
                BaseCalculoImposto = imposto.Sum(y => y.BaseCalculoImposto),
                AliquotaImposto = imposto.FirstOrDefault().AliquotaImposto,
                ValorImposto = imposto.Sum(y => y.ValorImposto),
                IsentasImposto = imposto.Sum(y => y.IsentasImposto),
                OutrasImposto = imposto.Sum(y => y.OutrasImposto),
                DescricaoCfop = imposto.FirstOrDefault().DescricaoCfop,
                AliquotaIcms= imposto.FirstOrDefault().AliquotaIcms

            };
        }
        public List<ImpostoCfop> Buscar(NotaFiscal nota, List<NotaFiscalItens> itens,List<NotaFiscalServico> servicos)
        {
            List<ImpostoCfop> impostoCfops = new List<ImpostoCfop>();
            // An empty list skips the database query entirely.
            if (itens.Count > 0)
            {
                // Items with no matching material nature drop out of the joins. ToList runs the
                // query before grouping, so the grouping and summing happen in memory.
                var produtos = _contexto.NotasSaidaItem
                    .Where(x => itens.Select(x => x.Codigo).Contains(x.Codigo))
                    .SelectMany(item => _contexto.Empresas.Where(x => x.Codigo == nota.CodigoEmpresa), (item, empresa) => new { item, empresa })
                    .SelectMany(h => _contexto.NaturezasMateriais.Where(x => x.Codigo == h.item.CodigoCme),
                    (h, natureza) => CriarItem(h.item, nota, natureza, h.empresa,itens, servicos))
                    .ToList()
                    .GroupBy(x => new { x.DescricaoCfop, x.AliquotaIcms })
                    .ToList()
                    .Select(x => PopularImpostoCfop(x.ToList()))
                    .ToList();

                impostoCfops.AddRange(produtos);
            }
            // Services follow the same flow, but they are joined with the invoice's entity rather
            // than its company.
            if (servicos.Count > 0)
            {
                var impostos = _contexto.NotasSaidaServico
                          .Where(x => servicos.Select(x => x.CodigoId).Contains(x.CodigoId))
                          .SelectMany(servico => _contexto.Entidades.Where(x => x.Codigo == nota.CodigoEntidade), (servico, entidade) => new { servico, entidade })
                          .SelectMany(h => _contexto.NaturezasMateriais.Where(x => x.Codigo == h.servico.CodigoCme),
                          (h, natureza) => CriarServico(h.servico, nota, h.entidade,natureza,itens, servicos))
                    .ToList()
                    .GroupBy(x => new { x.DescricaoCfop, x.AliquotaIcms })
                    .ToList()
                    .Select(x => PopularImpostoCfop(x.ToList())).ToList();

                impostoCfops.AddRange(impostos);
            }
            // Product rows come first in the result, followed by service rows.
            return impostoCfops.ToList();
        }
    }
}
