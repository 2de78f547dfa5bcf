/*
 * Builds the IBS/CBS, IPI and selective tax lines of an other note's items for export. The base
 * class provides the context and the company's tax reform check, and Buscar returns before
 * querying when that check fails. Otherwise it reads the note's items directly by CodigoNota with
 * their natures, keeps those integrated into accounting in item order, and maps each one with
 * Criar.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.HQLs;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.ReformaTributaria;
using Mivorio.Empresarial.Entities.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Relatorios.Fiscal;
using Mivorio.Empresarial.Utilitarios;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas {
    public class BuscarImpostosIbsCbsOutrasNotasServico : BuscarImpostosIbsCbsBase {
        public BuscarImpostosIbsCbsOutrasNotasServico(BancoContextoBase contexto) : base(contexto) { }

        /// <summary>
        /// Sequencia is taken from the item's Codigo, not from the CodigoItem used for ordering.
        /// The IBS/CBS base comes from the state IBS base; that base, the CBS rate and the CBS
        /// value default to 0 when null, while the municipal and state IBS fields pass through as
        /// they are. CST and tax classification go through SomenteNumeros, and the IPI CST comes
        /// from the nature's exit code. The selective tax CST, classification and per-unit rate are
        /// always null, while its base, rate and value come from the item.
        /// </summary>
        private ImpostoIbsCbs Criar(OutrasNotasItens item, NaturezaMaterial natureza) {
            return new ImpostoIbsCbs {
                                         Sequencia                            = item.Codigo,
                                         ReferenciaProduto                    = item.CodigoProduto.ToString(),
                                         DataLancamento                       = item.DataCadastro,
                                         UnidadeMedida                        = item.Unidade,
                                         Quantidade                           = item.Quantidade,
                                         ValorUnitario                        = item.ValorUnitario,
                                         ValorTotal                           = item.ValorTotal,
                                         BaseCalculoIbsCbs                    = item.ValorBaseIbsEstadual ?? 0,
                                         AliquotaIbsMunicipal                 = item.AliquotaIbsMunicipal,
                                         ValorIbsMunicipal                    = item.ValorIbsMunicipal,
                                         AliquotaIbsEstadual                  = item.AliquotaIbsEstadual,
                                         ValorIbsEstadual                     = item.ValorIbsEstadual,
                                         AliquotaCbs                          = item.AliquotaCbs ?? 0,
                                         ValorCbs                             = item.ValorCbs ?? 0,
                                         CstIbsCbs                            = item.CodigoCstIbsCbs.SomenteNumeros(),
                                         ClassificacaoTributariaIbsCbs        = item.CodigoClassificacaoTributariaIbsCbs.SomenteNumeros(),
                                         BaseCalculoIpi                       = item.ValorBaseIpi,
                                         AliquotaIpi                          = item.AliquotaIpi,
                                         ValorIpi                             = item.ValorIpi,
                                         CstIpi                               = natureza.CodigoSituacaoTributariaIpiSaida,
                                         CstImpostoSeletivo                   = null,
                                         ClassificacaoTributariaImpostoSeletivo = null,
                                         AliquotaImpostoSeletivoUnidadeMedida = null,
                                         BaseCalculoImpostoSeletivo           = item.ValorBaseImpostoSeletivo,
                                         AliquotaImpostoSeletivo              = item.AliquotaImpostoSeletivo,
                                         ValorImpostoSeletivo                 = item.ValorImpostoSeletivo
                                     };
        }

        /// <summary>
        /// The IBS/CBS lines of the note's items whose nature is integrated into accounting, when the
        /// company uses the tax reform schemas; null otherwise, so no line is written.
        /// </summary>
        public List<ImpostoIbsCbs> Buscar(int codigo, int codigoEmpresa) {
            // Callers must handle null here, which differs from the empty list returned when the
            // note has no qualifying item.
            if (!IsUtilizaReformaTributaria(codigoEmpresa))
                return null;

            // The query does not read OutrasNotas, so an unknown note code gives an empty list;
            // ToList runs before Criar, so the mapping happens in memory.
            return (from item in Contexto.OutrasNotasItens
                    join natureza in Contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                    where item.CodigoNota == codigo && natureza.IntegrarContabilidade
                    orderby item.CodigoItem
                    select new { item, natureza })
                .ToList()
                .Select(x => Criar(x.item, x.natureza))
                .ToList();
        }
}
}
