/*
 * Builds one IBS/CBS tax record per item of an outgoing invoice, and each record also carries the
 * item's IPI and selective tax figures. Buscar first asks the inherited IsUtilizaReformaTributaria
 * check about the company and returns null if it fails. Otherwise it joins the invoice's items to
 * their material nature, keeps those flagged for accounting integration, orders them by item code
 * and maps each through Criar in memory. The data context comes from the base class.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.Empresarial.IntegracaoSyn.Entidades.Lancamentos;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Archives;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    /// <summary>
    /// Constrói objetos de integração IBS/CBS por item para notas de saída.
    /// Alimenta também os campos de IPI e Imposto Seletivo.
    /// </summary>
    public class BuscarImpostosIbsCbsNotaSaidaServico : BuscarImpostosIbsCbsBase
    {
        public BuscarImpostosIbsCbsNotaSaidaServico(BancoContextoBase contexto) : base(contexto)
        {

        }

        /// <summary>
        /// The IBS/CBS base is the first non-null of the municipal IBS, state IBS and CBS bases,
        /// else 0; e.g. a null municipal base and a state base of 100 give 100. The CBS rate and
        /// value default to 0, while the IBS rates and values pass through unchanged. The IPI
        /// figures come from the item, except the CST, which is the nature's output IPI situation.
        /// The selective tax's CST, classification and per-unit rate are left null.
        /// </summary>
        private ImpostoIbsCbs Criar(NotaFiscalItens item, NaturezaMaterial natureza)
        {
            return new ImpostoIbsCbs
            {
                Sequencia = item.CodigoItem,
                ReferenciaProduto = item.CodigoMaterial.ToString(),
                DataLancamento = item.DataCadastro,
                UnidadeMedida = item.Unidade,
                Quantidade = item.Quantidade,
                ValorUnitario = item.ValorUnitario,
                ValorTotal = item.ValorTotal,
                BaseCalculoIbsCbs = item.ValorBaseIbsMunicipal ?? item.ValorBaseIbsEstadual ?? item.ValorBaseCbs ?? 0,
                AliquotaIbsMunicipal = item.AliquotaIbsMunicipal,
                ValorIbsMunicipal = item.ValorIbsMunicipal,
                AliquotaIbsEstadual = item.AliquotaIbsEstadual,
                ValorIbsEstadual = item.ValorIbsEstadual,
                AliquotaCbs = item.AliquotaCbs ?? 0,
                ValorCbs = item.ValorCbs ?? 0,

                CstIbsCbs = item.CodigoCstIbsCbs.SomenteNumeros(),
                ClassificacaoTributariaIbsCbs = item.CodigoClassificacaoTributariaIbsCbs.SomenteNumeros(),

                BaseCalculoIpi = item.ValorBaseIpi,
                AliquotaIpi = item.AliquotaIpi,
                ValorIpi = item.ValorIpi,
                CstIpi = natureza.CodigoSituacaoTributariaIpiSaida,

                CstImpostoSeletivo = null,
                ClassificacaoTributariaImpostoSeletivo = null,
                AliquotaImpostoSeletivoUnidadeMedida = null,
                BaseCalculoImpostoSeletivo = item.ValorBaseImpostoSeletivo,
                AliquotaImpostoSeletivo = item.AliquotaImpostoSeletivo,
                ValorImpostoSeletivo = item.ValorImpostoSeletivo
            };
        }

        /// <summary>
        /// The IBS/CBS lines of the invoice's items whose nature is integrated into accounting, when
        /// the company uses the tax reform schemas; null otherwise, so no line is written.
        /// </summary>
        public List<ImpostoIbsCbs> Buscar(int codigo, int codigoEmpresa)
        {
            // Returns null rather than an empty list when the company does not use the tax reform,
            // so callers must tell the two apart.
            if (!IsUtilizaReformaTributaria(codigoEmpresa))
                return null;

            // Items are filtered directly by CodigoLancamento, without reading the invoice row
            // itself.
            return (from item in Contexto.NotasSaidaItem
                    join natureza in Contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                    where item.CodigoLancamento == codigo && natureza.IntegrarContabilidade
                    orderby item.CodigoItem
                    select new { item, natureza })
                .ToList()
                .Select(x => Criar(x.item, x.natureza))
                .ToList();
        }
}
}
