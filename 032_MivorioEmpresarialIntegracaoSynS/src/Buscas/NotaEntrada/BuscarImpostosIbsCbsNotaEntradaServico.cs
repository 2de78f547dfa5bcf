/*
 * Produces the IBS/CBS tax lines of an entry invoice for the integration. Buscar first asks the
 * inherited IsUtilizaReformaTributaria whether the company uses the tax reform, and returns null
 * if it does not. Otherwise it joins the invoice items with their material nature through the
 * inherited Contexto and keeps the items whose nature is flagged for accounting integration. Criar
 * then maps each item and nature pair into one ImpostoIbsCbs.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Factorys.Lancamentos.Entrada.Base;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;


namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    /// <summary>
    /// Busca os impostos IBS e CBS vinculados a um item de NF de Entrada
    /// </summary>
    public class BuscarImpostosIbsCbsNotaEntradaServico : BuscarImpostosIbsCbsBase
    {
        public BuscarImpostosIbsCbsNotaEntradaServico(BancoContextoBase contexto) : base(contexto)
        {

        }

        /// <summary>
        /// Copies one item's quantity, values and tax fields into an ImpostoIbsCbs. A missing
        /// IBS/CBS base, CBS rate or CBS value becomes 0, and the CST and classification codes keep
        /// only their digits through SomenteNumeros. The IPI CST comes from the nature's outgoing
        /// IPI situation code. The selective tax CST, classification and per-unit rate are always
        /// null.
        /// </summary>
        private ImpostoIbsCbs Criar(NotaCompraItens item, NaturezaMaterial natureza)
        {
            return new ImpostoIbsCbs
            {
                Sequencia = item.Codigo,
                ReferenciaProduto = item.CodigoMaterial.ToString(),
                DataLancamento = item.DataCadastro,
                UnidadeMedida = item.Unidade,
                Quantidade = item.Quantidade,
                ValorUnitario = item.ValorUnitario,
                ValorTotal = item.ValorTotal,
                BaseCalculoIbsCbs = item.ValorBaseIbsEstadual ?? 0,
                AliquotaIbsMunicipal = item.AliquotaIbsMunicipal,
                ValorIbsMunicipal = item.ValorIbsMunicipal,
                AliquotaIbsEstadual = item.AliquotaIbsEstadual,
                ValorIbsEstadual = item.ValorIbsEstadual,
                AliquotaCbs = item.AliquotaCbs ?? 0,
                ValorCbs = item.ValorCbs ?? 0,
                CstIbsCbs = UtilitarioTexto.SomenteNumeros(item.CodigoCstIbsCbs),
                ClassificacaoTributariaIbsCbs = UtilitarioTexto.SomenteNumeros(item.CodigoClassificacaoTributariaIbsCbs),
                BaseCalculoIpi = item.ValorBaseIpi,
                AliquotaIpi = item.AliquotaIpi,
                ValorIpi = item.ValorIpi,
                CstIpi = natureza.CodigoSituacaoTributariaIpiSaida,
                CstImpostoSeletivo = null,
                ClassificacaoTributariaImpostoSeletivo = null,
                AliquotaImpostoSeletivoUnidadeMedida = null,
                BaseCalculoImpostoSeletivo = item.ValorBaseImpostoSeletivo,
                AliquotaImpostoSeletivo = item.AliquotaImpostoSeletivo,
                ValorImpostoSeletivo = item.ValorImpostoSeletivo,
            };
        }

        /// <summary>
        /// The IBS/CBS lines of the invoice's items whose nature is integrated into accounting, when
        /// the company uses the tax reform schemas; null otherwise, so no line is written.
        /// </summary>
        public List<ImpostoIbsCbs> Buscar(int codigo, int codigoEmpresa)
        {
            if (!IsUtilizaReformaTributaria(codigoEmpresa))
                return null;

            // Items are ordered by Codigo, which Criar also writes as Sequencia, so the lines come
            // out in ascending item order. The first ToList loads the rows, so Criar runs in
            // memory rather than inside the query. An invoice with no qualifying items yields an
            // empty list, not null.
            return (from item in Contexto.NotaCompraItens
                    join natureza in Contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                    where item.CodigoEntrada == codigo && natureza.IntegrarContabilidade
                    orderby item.Codigo
                    select new { item, natureza })
                .ToList()
                .Select(x => Criar(x.item, x.natureza))
                .ToList();
        }
}
}
